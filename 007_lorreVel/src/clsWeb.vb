' A WebDAV-style client built on HttpWebRequest, plus routines that drive it from database rows.
' Each HTTP helper builds a URL from a base address and path parts, sets a Basic Authorization
' header through SetBasicAuthHeader, sends one HEAD, MKCOL, PUT, GET or DELETE, and returns a
' German status string. Callers branch on the prefixes of that string. Transport failures surface
' as WebException messages, which htmlShortFehler rewrites into the same kind of text. The
' database routines decrypt the stored cloud credentials, call the helpers against the customer's
' folders, and save status columns afterwards. The only state the Shared members share is the two
' timeout fields.
Imports System.Net
Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
Imports Ionic.Zip
Imports MessagingToolkit.QRCode.Codec
Imports System.Text

''' <summary>
''' Every member except MblCldStat is Shared, so callers use the helpers without creating an
''' instance.
''' </summary>
Public Class clsWeb

    ''' <summary>
    ''' Backing field for MblCldStat, the only per-instance state in the class; it starts at 0 and
    ''' nothing in this class reads or writes it.
    ''' </summary>
    Private _MblCldStat As Integer = 0
    Public Property MblCldStat() As Integer
        Get
            Return _MblCldStat
        End Get
        Set(ByVal value As Integer)
            _MblCldStat = value
        End Set
    End Property

    ''' <summary>
    ''' Timeout in milliseconds (20 seconds) for HEAD, MKCOL, status-file PUTs and master-key
    ''' uploads. Because it is a mutable Shared field, changing it affects every later call in the
    ''' process.
    ''' </summary>
    Private Shared WebtimeOut As Integer = 20000
    ''' <summary>
    ''' Longer timeout in milliseconds (4 minutes) used only by httpWebRqPut when the document type
    ''' is the picture type, since image uploads can take much longer than the small requests.
    ''' </summary>
    Private Shared WebtimeOutPut As Integer = 240000

    ''' <summary>
    ''' Encodes the text into a QR code Bitmap using the MessagingToolkit encoder with its default
    ''' settings. The caller receives a new Bitmap and is responsible for disposing it.
    ''' </summary>
    Public Shared Function makeQrCode(ByVal code As String) As Bitmap
        Dim qrEnc As New QRCodeEncoder()
        Return qrEnc.Encode(code)

    End Function

    ''' <summary>
    ''' Asks the server for the status of one object with a GET to url + "/obj?uid=" + uid. It
    ''' returns an upper-cased "STATUS..." body, an HTTP status description, or "" when no status
    ''' can be read.
    ''' </summary>
    Public Shared Function httpWebChkStatxxx(url As String, uid As String) As String
        Dim resp As HttpWebResponse = Nothing
        Dim wtf As String = ""
        Dim statusDescx As String = ""
        Try
            ' The uid is appended to the query string unencoded, so the URL it produces is exactly
            ' url & "/obj?uid=" & uid.
            Dim req As HttpWebRequest = CType(WebRequest.Create(New Uri(url & "/obj?uid=" & uid)), HttpWebRequest)
            req.Method = "GET"
            ' GetResponse throws on 4xx/5xx. The inner Catch turns such a failure into the
            ' response's status description. If the exception is not a WebException or carries no
            ' response, the cast throws, control reaches the outer Catch, and the method returns
            ' "".
            Try
                resp = CType(req.GetResponse(), HttpWebResponse)
            Catch ex As System.Exception
                statusDescx = DirectCast(DirectCast(ex, WebException).Response, HttpWebResponse).StatusDescription.ToString
            End Try

            ' The body is read only when no error description was captured and the status is
            ' exactly 200. Any other success code falls through and returns "".
            If statusDescx = "" Then
                If resp.StatusCode = HttpStatusCode.OK Then
                    Dim stream As Stream = resp.GetResponseStream()
                    Dim sr As StreamReader = New StreamReader(stream)
                    wtf = sr.ReadToEnd()

                    ' The test ignores case. A body such as "status:done" is returned as
                    ' "STATUS:DONE", while a body without that prefix leaves the result "".
                    If UCase(wtf).StartsWith("STATUS") Then
                        statusDescx = UCase(wtf)
                    End If

                    sr.Close()
                End If
            End If

        Catch ex As System.Exception
            ' The failure is logged, and callers see the same empty string they would get for a
            ' body that carries no status.
            clsJvErr.jvErr(ex)
            Return ""
        End Try


        Return statusDescx

    End Function

    ''' <summary>
    ''' Unpacks a zip held in memory into targetDir. It returns True once every entry has been
    ''' processed and False as soon as anything throws. The stream must be positioned at the start
    ''' of the archive before the call.
    ''' </summary>
    Private Shared Function ExtractZipContents(ByVal strm As MemoryStream, ByVal targetDir As String) As Boolean
        Try
            ' An empty or Nothing targetDir means the current directory. GetFullPath also turns a
            ' relative target into an absolute one, so the prefix comparison below works on
            ' absolute paths.
            Dim baseDir As String = Path.GetFullPath(If(String.IsNullOrEmpty(targetDir), ".", targetDir))
            ' The trailing separator stops the prefix test from accepting a sibling directory.
            ' With base "C:\out\", an entry resolving to "C:\out2\a.txt" does not start with
            ' "C:\out\" and is skipped.
            If Not baseDir.EndsWith(Path.DirectorySeparatorChar.ToString()) Then baseDir &= Path.DirectorySeparatorChar.ToString()
            Using zipToUnpack As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(strm)
                For Each e As ZipEntry In zipToUnpack
                    Dim entryPath As String = Path.GetFullPath(Path.Combine(baseDir, e.FileName))
                    ' An entry whose name resolves outside the base directory, for example
                    ' "..\x.txt", is skipped silently and does not change the return value.
                    If Not entryPath.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase) Then Continue For
                    ' The entry is extracted relative to the targetDir argument as given, not the
                    ' normalised baseDir. The two refer to the same folder because GetFullPath
                    ' resolves relative paths against the current directory.
                    e.Extract(targetDir)
                Next
            End Using
        Catch ex As System.Exception
            ' A failure during reading or extraction ends the loop. Entries extracted before the
            ' failure stay on disk.
            Return False
        End Try

        Return True
    End Function


    ''' <summary>
    ''' Sends a HEAD request to destUrlFull and reports the outcome as text. Status 200 and any
    ''' other status that GetResponse returns without throwing produce different message prefixes,
    ''' and callers match on those prefixes.
    ''' </summary>
    Public Shared Function httpWebRqHead(user As String, pw As String, destUrlFull As String) As String
        Dim statusDesc As String = ""

        ' URLs that isSecured flags are never contacted. The literal "200 OK" is returned at once,
        ' and it is the only result of this method that begins with "200".
        If isSecured(destUrlFull) Then Return "200 OK"

        Dim req As HttpWebRequest = CType(WebRequest.Create(destUrlFull), HttpWebRequest)
        req.Method = "HEAD"
        req.Timeout = WebtimeOut
        ' The header is set before GetResponse because request headers cannot be changed once the
        ' request has been sent.
        SetBasicAuthHeader(req, user, pw)
        Try
            Dim resp As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)
            Dim sCode As Integer = CInt(resp.StatusCode)
            Dim sDesc As String = resp.StatusDescription
            If sCode = 200 Then
                statusDesc = "HTTP Web Fehler: " & sCode & ": " & sDesc & "! " & destUrlFull
            Else
                statusDesc = "Anfrage OK: " & sCode & ": " & sDesc & " " & destUrlFull
            End If
        Catch ex As System.Exception
            ' 4xx and 5xx answers arrive here as a WebException, so their text comes from
            ' htmlShortFehler rather than from the status branches above.
            statusDesc = htmlShortFehler(ex.Message, "httpWebRqHead: ")
        End Try

        ' Abort runs after both the success and the failure path and releases the connection. The
        ' response object itself is not closed explicitly.
        req.Abort()
        req = Nothing

        Return statusDesc

    End Function

    ''' <summary>
    ''' Returns True when the URL contains any marker in SecurityRelevance. That list currently
    ''' holds only "/One/", so ".../One/TEST" matches while ".../OneDrive/x" does not. httpWebRqHead
    ''' and httpWebRqMkDir skip their request for such URLs.
    ''' </summary>
    Private Shared Function isSecured(ByVal destUrlFull As String) As Boolean

        Dim retVal As Boolean = False

        'wenn URL keine Sicherheit vorsieht, dann false
        Dim SecurityRelevance As New List(Of String)
        With SecurityRelevance
            .Add("/One/")
        End With

        Try
            For Each rel As String In SecurityRelevance
                ' The check is a plain case-sensitive substring test, so "/one/" does not match.
                If destUrlFull.Contains(rel) Then
                    Return True
                End If
            Next
        Catch ex As System.Exception
            clsJvErr.jvErr(ex)
        End Try

        Return retVal
    End Function

    ''' <summary>
    ''' Creates a collection with MKCOL at lUrl[:port]/mDir. URLs flagged by isSecured skip the
    ''' request and return "200 OK". mDir may contain several segments, but WebDAV servers create
    ''' only the last one and reject the request if a parent is missing.
    ''' </summary>
    Public Shared Function httpWebRqMkDir(user As String, pw As String, lUrl As String, mDir As String, Optional _port As String = "") As String
        Dim statusDesc As String = ""

        If isSecured(lUrl) Then Return "200 OK"


        ' An empty port leaves the URL unchanged. Otherwise ":" & port & "/" is appended, so base
        ' "B" with port "8080" and mDir "TE" becomes "B:8080/TE".
        Select Case _port
            Case ""
            Case Else
                lUrl = lUrl & ":" & _port & "/"
        End Select

        ' This guarantees exactly one slash before mDir when neither the base nor the port step
        ' supplied one.
        If Not (lUrl.EndsWith("/")) Then lUrl = lUrl & "/"
        lUrl = lUrl & mDir

        Dim req As HttpWebRequest = CType(WebRequest.Create(lUrl), HttpWebRequest)
        req.Method = "MKCOL"
        req.Timeout = WebtimeOut
        SetBasicAuthHeader(req, user, pw)
        Dim resp As HttpWebResponse
        Try
            resp = CType(req.GetResponse(), HttpWebResponse)
            Dim sCode As Integer = CInt(resp.StatusCode)
            Dim sDesc As String = resp.StatusDescription
            ' 201 Created and 200 OK are the two success codes handled. Any other success code
            ' leaves statusDesc empty, and failures arrive through the Catch.
            If resp.StatusCode = System.Net.HttpStatusCode.Created Then
                If sCode = 201 Then
                    statusDesc = "HTTP Web Fehler: " & sCode & ": " & sDesc & ": Verzeichnis erfolgreich  erstellt! " & lUrl
                Else
                    statusDesc = "HTTP Web Fehler: " & sCode & ": " & sDesc & ": Anmeldedaten/Verzeichnis prüfen! " & lUrl
                End If
                resp.Close()
                resp.Dispose()
            Else
                If resp.StatusCode = System.Net.HttpStatusCode.OK Then
                    statusDesc = "HTTP Web Fehler: " & sCode & ": " & sDesc & ": Verzeichnis erfolgreich  erstellt! " & lUrl
                End If
            End If
        Catch ex As System.Exception
            ' An existing collection typically comes back as 405 and a missing parent as 409. Both
            ' surface here through htmlShortFehler.
            statusDesc = htmlShortFehler(ex.Message, "httpWebRqMkDir: ")
        Finally
            ' Finally aborts the request on both paths. The response is closed only in the 201
            ' branch.
            req.Abort()
            req = Nothing
            resp = Nothing
        End Try

        Return statusDesc

    End Function


    ''' <summary>
    ''' Uploads a status marker with PUT to base/mobileUser/UID/UID+stat using the cloud account
    ''' credentials. The stat suffix decides the file name, and the result text carries the status
    ''' code and the target URL.
    ''' </summary>
    Public Shared Function httpWebRqPutStatFile(mobileUser As String, cloudUser As String, pw As String, destUrlFull As String, UID As String, stat As String) As String

        Dim statusDesc As String = ""

        ' Example: destUrlFull "B/TE", mobileUser "JAx", UID "1238" and stat ".zip" give
        ' "B/TE/JAx/1238/1238.zip". The base must not end with "/", or the path gets a double
        ' slash.
        Dim newDestUrl As String = destUrlFull & "/" & mobileUser & "/" & UID & "/" & UID & stat
        destUrlFull = newDestUrl


        Dim myReq As HttpWebRequest = CType(WebRequest.Create(destUrlFull), HttpWebRequest)

        myReq.Method = "PUT"
        myReq.Timeout = WebtimeOut

        SetBasicAuthHeader(myReq, cloudUser, pw)


        Try
            myReq.ContentType = "application/octet-stream"

            ' Create a stream to be uploaded
            Dim MemStream As New MemoryStream
            Dim tw As New StreamWriter(MemStream)


            tw.Write("^/Verunft.setup.exe")

            ' ContentType and the auth header are set before GetRequestStream because
            ' HttpWebRequest refuses header changes once the request body has been opened. The
            ' body is copied in chunks of up to 1024 bytes.
            Using rs As Stream = myReq.GetRequestStream()
                Dim bufferSize As Integer = 1024
                Dim bytes As Byte() = New Byte(bufferSize - 1) {}
                Dim bytesRead As Integer = 0

                bytesRead = MemStream.Read(bytes, 0, bufferSize)
                While bytesRead > 0
                    rs.Write(bytes, 0, bytesRead)
                    bytesRead = MemStream.Read(bytes, 0, bufferSize)
                End While
            End Using
            tw.Flush()
            tw.Close()
            MemStream.Close()

            ' GetResponse sends the request and waits for the answer. A non-2xx answer throws and
            ' is handled in the Catch.
            Dim rwCopy As WebResponse = myReq.GetResponse()
            Dim sCode As Integer = CInt(CType(rwCopy, HttpWebResponse).StatusCode)
            Dim sDesc As String = CType(rwCopy, HttpWebResponse).StatusDescription

            ' 201 means the file was newly created. Every other success code, such as the 204 that
            ' servers commonly send when overwriting, takes the other message.
            If sCode = 201 Then
                statusDesc = "HTTP Web Fehler: " & sCode & ": " & sDesc & ": Datei wurde erstellt/geändert! LokPw: " & destUrlFull
            Else
                statusDesc = "HTTP Web Fehler: " & sCode & ": " & sDesc & ": Anmeldedaten prüfen! LokPw: " & destUrlFull
            End If

        Catch ex As System.Exception
            ' The error is logged through clsJvErr before the message text is built, so the
            ' failure is recorded even though the caller only receives a string.
            clsJvErr.jvErr(ex, True, "", "", True)
            statusDesc = htmlShortFehler(ex.Message, "httpWebRqPutStatFile: ")
        Finally
            myReq.Abort()
            myReq = Nothing
        End Try
        Return statusDesc

    End Function

    ''' <summary>
    ''' Uploads the local file srcFile to destUrlFull with PUT. The docType selects both the timeout
    ''' and the content type, and the result text is built from the status code.
    ''' </summary>
    Public Shared Function httpWebRqPut(user As String, pw As String, destUrlFull As String, srcFile As String, UID As String, docType As String) As String
        Dim statusDesc As String = ""

        Dim myReq As HttpWebRequest = CType(WebRequest.Create(destUrlFull), HttpWebRequest)
        myReq.Method = "PUT"
        ' Only the picture type and the master-key type are recognised. Any other docType keeps
        ' the HttpWebRequest default timeout of 100 seconds and sends no explicit content type.
        Select Case docType
            Case clsCldMblJobFunctions.cPicType
                myReq.Timeout = WebtimeOutPut
            Case clsCldMblJobFunctions.cMasterKey
                myReq.Timeout = WebtimeOut
        End Select
        SetBasicAuthHeader(myReq, user, pw)


        Try
            Select Case docType
                Case clsCldMblJobFunctions.cPicType
                    myReq.ContentType = "image/jpeg"
                Case clsCldMblJobFunctions.cMasterKey
                    myReq.ContentType = "application/octet-stream"
            End Select

            ' Create a stream to be uploaded
            Using rsFile As FileStream = File.OpenRead(srcFile)
                ' File.OpenRead runs first, so a missing source file throws before any connection
                ' is opened. The file is then copied into the request body in chunks of up to 1024
                ' bytes.
                Using rs As Stream = myReq.GetRequestStream()
                    Dim bufferSize As Integer = 1024
                    Dim bytes As Byte() = New Byte(bufferSize - 1) {}
                    Dim bytesRead As Integer = 0

                    bytesRead = rsFile.Read(bytes, 0, bufferSize)
                    While bytesRead > 0
                        rs.Write(bytes, 0, bytesRead)
                        bytesRead = rsFile.Read(bytes, 0, bufferSize)
                    End While
                End Using
            End Using

            ' The upload is complete only when this response arrives, and the timeout chosen above
            ' covers this wait too.
            Dim rwJobCopy As WebResponse = myReq.GetResponse()
            Dim sCode As Integer = CInt(CType(rwJobCopy, HttpWebResponse).StatusCode)
            Dim sDesc As String = CType(rwJobCopy, HttpWebResponse).StatusDescription

            ' A first upload returns 201. Overwriting an existing file usually returns another
            ' success code and takes the else branch.
            If sCode = 201 Then
                statusDesc = "HTTP Web Fehler: " & sCode & ": " & sDesc & ": Datei wurde erstellt/geändert! " & destUrlFull
            Else
                statusDesc = "HTTP Web Fehler: " & sCode & ": " & sDesc & ": Anmeldedaten prüfen! " & destUrlFull
            End If

        Catch ex As System.Exception
            ' The document type is included in the log context, so a failed picture upload can be
            ' told apart from a failed key upload.
            clsJvErr.jvErr(ex, True, "httpWebRqPut:" & docType, "", True)

            statusDesc = htmlShortFehler(ex.Message, "httpWebRqPut:")
        Finally
            myReq.Abort()
            myReq = Nothing
        End Try
        Return statusDesc

    End Function

    ''' <summary>
    ''' Downloads base + mobileUser/UID/UID.zip and unpacks it into the directory localDestFile.
    ''' Despite the parameter name, localDestFile is treated as a folder, and the zip's entries are
    ''' written inside it.
    ''' </summary>
    Public Shared Function httpWebRqGetFile(mobileUser As String, cloudUser As String, pw As String, destUrlFull As String, UID As String, localDestFile As String) As String

        Dim statusDesc As String = ""

        ' No slash is inserted after destUrlFull, so the base must end with "/". For example, "B/"
        ' with "JAx" and "1238" gives "B/JAx/1238/1238.zip".
        Dim newDestUrl As String = destUrlFull & mobileUser & "/" & UID & "/" & UID & ".zip"
        destUrlFull = newDestUrl


        Dim myReq As HttpWebRequest = CType(WebRequest.Create(destUrlFull), HttpWebRequest)
        myReq.Method = "GET"
        SetBasicAuthHeader(myReq, cloudUser, pw)
        Dim myRep As HttpWebResponse

        Try
            myRep = CType(myReq.GetResponse(), HttpWebResponse)

            ' Only 200 leads to unpacking. Other success codes return "", and error codes throw
            ' into the Catch.
            If myRep.StatusCode = HttpStatusCode.OK Then
                Dim stream As Stream = myRep.GetResponseStream()
                Dim mem_str As MemoryStream = New MemoryStream
                ' The whole archive is buffered in memory because the zip reader needs a seekable
                ' stream, which the network stream is not.
                stream.CopyTo(mem_str, 4096)
                ' Rewinding is required because CopyTo leaves the position at the end, where the
                ' zip reader would find no archive.
                mem_str.Position = 0

                ' The unpack result only chooses between the two messages below. Partial
                ' extraction is reported as "konnte nicht geladen werden".
                Dim rslt As Boolean = ExtractZipContents(mem_str, localDestFile)

                Dim sCode As Integer = CInt(myRep.StatusCode)
                Dim sDesc As String = myRep.StatusDescription
                If sCode = 200 Then

                    If rslt = True Then
                        statusDesc = "HTTP Web Fehler: " & sCode & ": " & sDesc & ": Datei wurde geladen! " & destUrlFull
                    Else

                        statusDesc = "HTTP Web Fehler: " & sCode & ": " & sDesc & ": Datei konnte nicht geladen werden! " & destUrlFull & ""
                    End If
                Else

                    statusDesc = "HTTP Web Fehler: " & sCode & ": " & sDesc & ": Anmeldedaten prüfen! " & destUrlFull
                End If
                myRep.Close()
                myRep.Dispose()
                stream.Close()
                mem_str.Close()

            End If

        Catch ex As System.Exception
            ' The message prefix keeps the method name "httpWebRqGetFile" here, so errors from
            ' this method and from httpWebRqGetFile look identical in the output.
            statusDesc = htmlShortFehler(ex.Message, "httpWebRqGetFile: ")
        Finally
            myReq.Abort()
            myReq = Nothing
            myRep = Nothing
        End Try


        Return statusDesc

    End Function

    ''' <summary>
    ''' Works like httpWebRqGetFile, except that "JA" is inserted between the base and mobileUser. A
    ''' base "B/" with mobileUser "x" therefore fetches "B/JAx/UID/UID.zip".
    ''' </summary>
    Public Shared Function httpWebRqGetFileTest(mobileUser As String, cloudUser As String, pw As String, destUrlFull As String, UID As String, _fileName As String, localDestFile As String) As String

        Dim statusDesc As String = ""

        Dim newDestUrl As String = destUrlFull & "JA" & mobileUser & "/" & UID & "/" & UID & ".zip"
        destUrlFull = newDestUrl


        Dim myReq As HttpWebRequest = CType(WebRequest.Create(destUrlFull), HttpWebRequest)
        myReq.Method = "GET"
        SetBasicAuthHeader(myReq, cloudUser, pw)
        Dim myRep As HttpWebResponse

        Try
            myRep = CType(myReq.GetResponse(), HttpWebResponse)

            If myRep.StatusCode = HttpStatusCode.OK Then
                Dim stream As Stream = myRep.GetResponseStream()
                Dim mem_str As MemoryStream = New MemoryStream
                stream.CopyTo(mem_str, 4096)
                mem_str.Position = 0

                Dim rslt As Boolean = ExtractZipContents(mem_str, localDestFile)

                Dim sCode As Integer = CInt(myRep.StatusCode)
                Dim sDesc As String = myRep.StatusDescription
                If sCode = 200 Then

                    If rslt = True Then
                        statusDesc = "HTTP Web Fehler: " & sCode & ": " & sDesc & ": Datei wurde geladen! " & destUrlFull
                    Else

                        statusDesc = "HTTP Web Fehler: " & sCode & ": " & sDesc & ": Datei konnte nicht geladen werden! " & destUrlFull & ""
                    End If
                Else

                    statusDesc = "HTTP Web Fehler: " & sCode & ": " & sDesc & ": Anmeldedaten prüfen! " & destUrlFull
                End If
                myRep.Close()
                myRep.Dispose()
                stream.Close()
                mem_str.Close()

            End If

        Catch ex As System.Exception
            statusDesc = htmlShortFehler(ex.Message, "httpWebRqGetFile: ")
        Finally
            myReq.Abort()
            myReq = Nothing
            myRep = Nothing
        End Try


        Return statusDesc

    End Function

    ''' <summary>
    ''' Deletes the collection lUrl[:port]/dDir/ with DELETE. The port parameter is required here,
    ''' and an empty string means none.
    ''' </summary>
    Public Shared Function httpWebRqDelDir(user As String, pw As String, lUrl As String, dDir As String, _port As String) As String
        Dim statusDesc As String = ""

        Select Case _port
            Case ""
            Case Else
                lUrl = lUrl & ":" & _port & "/"
        End Select

        If Not (lUrl.EndsWith("/")) Then lUrl = lUrl & "/"
        ' With an empty dDir the request targets the base URL itself, which removes the whole tree
        ' beneath it.
        If dDir <> "" Then lUrl = lUrl & dDir & "/"
        Dim req As HttpWebRequest = CType(WebRequest.Create(lUrl), HttpWebRequest)
        req.Method = "DELETE"

        SetBasicAuthHeader(req, user, pw)
        Try
            Dim resp As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)
            Dim sCode As Integer = CInt(resp.StatusCode)
            Dim sDesc As String = resp.StatusDescription
            ' WebDAV servers answer a successful DELETE with 204, and only that code gets the
            ' success text.
            If sCode = 204 Then
                statusDesc = "HTTP Web Fehler: " & sCode & ": " & sDesc & ": Pfad erfolgreich gelöscht! " & lUrl
            Else
                statusDesc = "HTTP Web Fehler: " & sCode & ": " & sDesc & ": Anmeldedaten prüfen! " & lUrl
            End If
        Catch ex As System.Exception
            statusDesc = htmlShortFehler(ex.Message, "httpWebRqDelDir: ")
        End Try
        req.Abort()
        req = Nothing

        Return statusDesc

    End Function

    ''' <summary>
    ''' Deletes the resource lUrl[:port]/dFile. dFile may be a path of several segments, such as
    ''' "TE/JA/1238/1238.zip", and it is appended without a trailing slash.
    ''' </summary>
    Public Shared Function httpWebRqDelFile(user As String, pw As String, lUrl As String, dFile As String, Optional _port As String = "") As String
        Dim statusDesc As String = ""

        Select Case _port
            Case ""
            Case Else
                lUrl = lUrl & ":" & _port & "/"
        End Select

        If Not (lUrl.EndsWith("/")) Then lUrl = lUrl & "/"
        ' For example, "B" with port "" and dFile "x/y.zip" becomes "B/x/y.zip".
        lUrl = lUrl & dFile

        Dim req As HttpWebRequest = CType(WebRequest.Create(lUrl), HttpWebRequest)
        req.Method = "DELETE"
        SetBasicAuthHeader(req, user, pw)
        Try
            Dim myFrw As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)
            Dim resp As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)
            Dim sCode As Integer = CInt(resp.StatusCode)

            Dim sDesc As String = resp.StatusDescription
            If sCode = 204 Then
                statusDesc = "HTTP Web Fehler: " & sCode & ": " & sDesc & ": Der Vorgang wurde gestartet! " & lUrl
            Else
                statusDesc = "HTTP Web Fehler: " & sCode & ": " & sDesc & ": Anmeldedaten prüfen! " & lUrl
            End If
        Catch ex As System.Exception
            statusDesc = htmlShortFehler(ex.Message, "httpWebRqDelFile: ")
        End Try
        req.Abort()
        req = Nothing

        Return statusDesc

    End Function



    ''' <summary>
    ''' Deletes either a whole UID folder or one UID file under base/mobileUser, depending on stat.
    ''' The answer is interpreted exactly as in httpWebRqDelDir.
    ''' </summary>
    Public Shared Function httpWebRqDel(mobileUser As String, cloudUser As String, pw As String, destUrlFull As String, UID As String, stat As String) As String
        Dim statusDesc As String = ""

        If Not (destUrlFull.EndsWith("/")) Then destUrlFull = destUrlFull & "/"
        If Not (destUrlFull.EndsWith("/")) Then destUrlFull &= "/"
        ' An empty stat targets the folder "base/JAx/1238". A stat of ".zip" targets the file
        ' "base/JAx/1238/1238.zip".
        If stat = "" Then
            destUrlFull &= mobileUser & "/" & UID
        Else
            destUrlFull &= mobileUser & "/" & UID & "/" & UID & stat
        End If

        Dim req As HttpWebRequest = CType(WebRequest.Create(destUrlFull), HttpWebRequest)
        req.Method = "DELETE"
        SetBasicAuthHeader(req, cloudUser, pw)

        Try
            Dim resp As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)
            Dim sCode As Integer = CInt(resp.StatusCode)
            Dim sDesc As String = resp.StatusDescription
            If sCode = 204 Then
                statusDesc = "HTTP Web Fehler: " & sCode & ": " & sDesc & ": Pfad erfolgreich gelöscht! " & destUrlFull
            Else
                statusDesc = "HTTP Web Fehler: " & sCode & ": " & sDesc & ": Anmeldedaten prüfen! " & destUrlFull
            End If
        Catch ex As System.Exception
            statusDesc = htmlShortFehler(ex.Message, "httpWebRqDel: ")
        End Try
        req.Abort()
        req = Nothing

        Return statusDesc
    End Function

    ''' <summary>
    ''' Sends a DELETE to the URL exactly as given. The result is "OK" when the server reports 404,
    ''' so a folder that is already gone counts as deleted; mblBreakHands relies on this.
    ''' </summary>
    Public Shared Function httpWebRqDel2(cloudUser As String, pw As String, destUrlFull As String) As String
        Dim statusDesc As String = ""

        Dim req As HttpWebRequest = CType(WebRequest.Create(destUrlFull), HttpWebRequest)
        req.Method = "DELETE"
        SetBasicAuthHeader(req, cloudUser, pw)

        Try
            Dim resp As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)
            Dim sCode As Integer = CInt(resp.StatusCode)
            Dim sDesc As String = resp.StatusDescription
            If sCode = 204 Then
                statusDesc = "HTTP Web Fehler: " & sCode & ": " & sDesc & ": Pfad erfolgreich gelöscht! " & destUrlFull
            Else
                statusDesc = "HTTP Web Fehler: " & sCode & ": " & sDesc & ": Anmeldedaten prüfen! " & destUrlFull
            End If
        Catch ex As System.Exception
            statusDesc = htmlShortFehler(ex.Message, "httpWebRqDel2: ")
        End Try

        ' htmlShortFehler keeps the "(404)" text of a Not Found failure, so this plain substring
        ' test catches it. Any other status text that happens to contain "404" is mapped the same
        ' way.
        If statusDesc.Contains("404") Then statusDesc = "OK"


        req.Abort()
        req = Nothing

        Return statusDesc
    End Function

    ''' <summary>
    ''' Builds a preemptive Basic Authorization header, so credentials go out with the first request
    ''' instead of waiting for a server challenge. For user "a" and password "b", "a:b" is encoded
    ''' as "YTpi" and the header becomes "Basic YTpi".
    ''' </summary>
    Public Shared Sub SetBasicAuthHeader(request As HttpWebRequest, userName As String, userPassword As String)
        Try
            Dim authInfo As String = userName + ":" + userPassword
            ' Encoding.Default is the system ANSI code page, so credentials with non-ASCII
            ' characters encode differently on machines with different regional settings.
            authInfo = Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(authInfo))
            request.Headers("Authorization") = "Basic " + authInfo
        Catch ex As Exception
            ' A failure only shows a message box. The request then goes out without the header and
            ' is likely to fail with 401.
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Turns a WebException message into the user-facing German text. It adds hints for 400, 401
    ''' and 404 and appends the caller's tag after "==== ". It returns "" only if the rewriting
    ''' itself throws.
    ''' </summary>
    Private Shared Function htmlShortFehler(ByVal msg As String, Optional ByVal addMsg As String = "") As String

        Dim outMsg As String = ""

        Try
            ' The difference is -1 only when both IndexOf calls return the same value. For these
            ' two different patterns that happens only when neither occurs, as in an English
            ' timeout message. Such messages are treated as credential problems.
            If msg.IndexOf(": ") - msg.IndexOf("401") - 1 = -1 Then
                outMsg = msg & ": !!Achtung kein/falsches Passwort -Nr. erkannt!!"
            Else
                ' Math.Max keeps the whole text when "401" is absent. The message "...error: (404)
                ' Not Found." becomes "Kein HTTP Web Fehler erkannt: " plus that message, then a
                ' new line with the address hint, then "==== httpWebRqHead: ".
                outMsg = msg.Substring(Math.Max(0, msg.IndexOf("401")))
            End If

            ' Messages from the framework never start with the German prefix, so nearly every
            ' result gains the "Kein HTTP Web Fehler erkannt" label.
            If Not outMsg.StartsWith("HTTP Web Fehler:") Then outMsg = "Kein HTTP Web Fehler erkannt: " & outMsg

            If outMsg.Contains("(400)") Or (outMsg.Contains("(401)")) Then outMsg &= vbNewLine & "Bitte prüfen Sie Ihre Benutzerdaten und kontaktieren Sie Ihren PC-Admin!"
            If outMsg.Contains("(404)") Then outMsg &= vbNewLine & "Bitte prüfen Sie Ihre Baustellenadresse und kontaktieren Sie Ihren PC-Admin!"

            ' The tag is appended without a line break, directly after the message or hint.
            If addMsg <> "" Then addMsg = "==== " & addMsg

            outMsg &= addMsg

        Catch ex As System.Exception
        End Try

        Return outMsg

    End Function

    ''' <summary>
    ''' Formats one test step as a block: a "==== " header line, one line per entry in myErrors,
    ''' then a blank line. A message box is shown only when the last argument is True.
    ''' </summary>
    Private Shared Function htmlResultstring(ByVal msg As String, ByVal myErrors As List(Of String), Optional ByVal silent As Boolean = True) As String

        Dim outMsg As String = "==== " & msg & vbCrLf
        Dim MyLcErrors As New List(Of String)

        For Each myLcErr As String In myErrors
            outMsg += myLcErr & vbCrLf
        Next

        If silent Then MsgBox(outMsg)

        outMsg += vbCrLf

        Return outMsg

    End Function

    ''' <summary>
    ''' Runs a fixed sequence of WebDAV checks against each configured endpoint and collects the
    ''' results of every step into one text block, shown in a message box at the end. The sequence
    ''' is head, create folders, upload, download, then delete.
    ''' </summary>
    Public Shared Function testDav() As List(Of String)

        '#######################################
        Const cJobPw = "JOBmacro.exe"
        '########################################

        Dim myOpErrors As New List(Of String)

        Dim ausgabeTest As String = ""
        Dim cJAstr As String = "JAtestnutzer"
        Dim cUID As String = "1238"

        ' The wait cursor covers the whole synchronous run. Each request can block for up to its
        ' timeout, and the pictures timeout is 4 minutes.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Try

            Dim doShowBoxes As Boolean = False

            ' Tuple fields as the steps use them: Item1 is the user, Item2 the password, Item3 the
            ' base URL, Item4 the root test folder, Item5 the label that prefixes each result
            ' line, and Item6 the port ("" for none).
            Dim prgNr As List(Of Tuple(Of String, String, String, String, String, String)) = New List(Of Tuple(Of String, String, String, String, String, String))
            prgNr.Add(New Tuple(Of String, String, String, String, String, String)("nutzer@cloud.example", "<PASSWORD>", "https://dav.cloud.example/webdav", "TEtestnutzer", "ROOT", ""))
            prgNr.Add(New Tuple(Of String, String, String, String, String, String)("kunde@cloud.example", "<PASSWORD>", "https://cloud.example/One/TEST", "TEtestnutzer", "OneUrl", ""))
            prgNr.Add(New Tuple(Of String, String, String, String, String, String)("kunde@cloud.example", "<PASSWORD>", "https://cloud.example/One/TEST/HOME", "TEtestnutzer", "HomeUrl", ""))
            prgNr.Add(New Tuple(Of String, String, String, String, String, String)("admin@cloud.example", "<PASSWORD>", "https://cloud.example/Cld", "TEtestnutzer", "CldUrl", ""))


            If prgNr.Count > 0 Then
                '1 =====================================================================================
                For Each knk As Tuple(Of String, String, String, String, String, String) In prgNr
                    ' Entries whose URL contains "/One/" are answered by the isSecured shortcut
                    ' and report "200 OK" without contacting any server.
                    myOpErrors.Add(knk.Item5 & ": " & httpWebRqHead(knk.Item1, knk.Item2, knk.Item3))
                Next
                ausgabeTest &= htmlResultstring("1.Prüfung Head Error ", myOpErrors, doShowBoxes)
                ' The list is cleared after every step, so each block in ausgabeTest holds only
                ' that step's results.
                myOpErrors.Clear()
                '1 =====================================================================================

                For Each knk As Tuple(Of String, String, String, String, String, String) In prgNr
                    'plus weitere Typen mit pw lesen etc. (auch eig. lese mkDir warum das MkDir Verzeichnis wie gelesen vorhanden sein muss
                    myOpErrors.Add(knk.Item5 & ": " & httpWebRqHead(knk.Item1, knk.Item2, knk.Item3 & "/" & knk.Item4 & "/"))
                Next
                ausgabeTest &= htmlResultstring("2.Prüfung Head Others ", myOpErrors, doShowBoxes)
                myOpErrors.Clear()

                ' Folder creation runs from the top down: the root in step 3, the same root with a
                ' trailing slash in step 5, then the JA folder, then the UID folder. Servers
                ' reject MKCOL when the parent collection does not exist yet.
                For Each knk As Tuple(Of String, String, String, String, String, String) In prgNr
                    myOpErrors.Add(knk.Item5 & ": " & httpWebRqMkDir(knk.Item1, knk.Item2, knk.Item3, knk.Item4, knk.Item6))
                Next
                ausgabeTest &= htmlResultstring("3.Prüfung MkDir (SPEZ: Verzeichnis kann erst erstellt werden wenn im ersten Level des Web DAV Stammverzeichnisses nicht vorhanden sein und wärend Laufzeit SW kein Stammverzeichnis vorliegen dürfte) Others  ", myOpErrors, doShowBoxes)
                myOpErrors.Clear()

                For Each knk As Tuple(Of String, String, String, String, String, String) In prgNr
                    myOpErrors.Add(knk.Item5 & ": " & httpWebRqHead(knk.Item1, knk.Item2, knk.Item3 & "/" & knk.Item4 & "/"))
                Next
                ausgabeTest &= htmlResultstring("4.Prüfung Head Others ", myOpErrors, doShowBoxes)
                myOpErrors.Clear()

                For Each knk As Tuple(Of String, String, String, String, String, String) In prgNr
                    myOpErrors.Add(knk.Item5 & ": " & httpWebRqMkDir(knk.Item1, knk.Item2, knk.Item3, knk.Item4 + "/", knk.Item6))
                Next
                ausgabeTest &= htmlResultstring("5.Prüfung MkDir (SPEZ: Verzeichnis kann erst erstellt werden wenn im ersten Level des Web DAV Stammverzeichnisses nicht vorhanden sein) Others  ", myOpErrors, doShowBoxes)
                myOpErrors.Clear()

                For Each knk As Tuple(Of String, String, String, String, String, String) In prgNr
                    myOpErrors.Add(knk.Item5 & ": " & httpWebRqMkDir(knk.Item1, knk.Item2, knk.Item3, knk.Item4 + "/" & cJAstr, knk.Item6))
                Next
                ausgabeTest &= htmlResultstring("6.Prüfung MkDir    JA Unterverzeichnis (SPEZ: Verzeichnis kann erst erstellt werden wenn im ersten Level des Web DAV Stammverzeichnisses nicht vorhanden sein) Others  ", myOpErrors, False)
                myOpErrors.Clear()

                For Each knk As Tuple(Of String, String, String, String, String, String) In prgNr
                    myOpErrors.Add(knk.Item5 & ": " & httpWebRqMkDir(knk.Item1, knk.Item2, knk.Item3, knk.Item4 + "/" & cJAstr + "/" & cUID, knk.Item6))
                Next
                ausgabeTest &= htmlResultstring("9.Prüfung MkDir UIDVerz. (SPEZ: Verzeichnis zum Kopieren der Ein - Ausgabedateien wird benötigt. Wird Im JA Stammverzeichnis erstellt da nicht vorhanden. Tobedone IntegerPfehler liegt im SW bei MKDire aber nicht bei tatsächlich im Verz. vorhandener Datei/Unverzeichnis z.B: durch  Erfassung    httpweb UIDMV9999VERSDATUMTIME.zip Beim Versand durch Eingabe des Usernames bzw. Index=0 bei Mailversand Error wg. Fehler) Others  ", myOpErrors, doShowBoxes)
                myOpErrors.Clear()

                For Each knk As Tuple(Of String, String, String, String, String, String) In prgNr
                    myOpErrors.Add(knk.Item5 & ": " & httpWebRqHead(knk.Item1, knk.Item2, knk.Item3 & "/" & knk.Item4 & "/" & cJAstr & "/" & cUID & "/" & cUID & ".zip"))
                Next
                ausgabeTest &= htmlResultstring("10.Prüfung Head UIDVerz. Und Datei (SPEZ: nur als Kontrolle, da Pfadteilung des SW Fehlerdatei ist nicht im falsch geanten Pfad abgelegt es unterstellt immer  das in Wurzel Ohauptverzeichnis) ", myOpErrors, doShowBoxes)
                myOpErrors.Clear()

                ' Steps 11B and 17 delete the same UID zip, before and after the upload and
                ' download steps that use it. Step 18 then removes the root folder.
                For Each knk As Tuple(Of String, String, String, String, String, String) In prgNr
                    myOpErrors.Add(knk.Item5 & ": " & httpWebRqDelFile(knk.Item1, knk.Item2, knk.Item3, knk.Item4 + "/" & cJAstr + "/" & cUID + "/" & cUID + ".zip", knk.Item6))
                Next
                ausgabeTest &= htmlResultstring("11B. Prüfung Delete UIDVerz. und Datei aus TE " & "/" & cJAstr & "/" & cUID & "/" & cUID + ".zip", myOpErrors, doShowBoxes)
                myOpErrors.Clear()

                For Each knk As Tuple(Of String, String, String, String, String, String) In prgNr
                    ' cJAstr is passed as the mobile user and Item3/Item4 as the base. With stat
                    ' ".zip" the marker lands on Item3/Item4/cJAstr/cUID/cUID.zip, the same path
                    ' that steps 10 and 15 check with HEAD.
                    myOpErrors.Add(knk.Item5 & ": " & httpWebRqPutStatFile(cJAstr, knk.Item1, knk.Item2, knk.Item3 & "/" & knk.Item4, cUID, ".zip"))
                Next

                ausgabeTest &= htmlResultstring("12. Prüfung TE File (SPEZ: Statusfile Create/change Plz Kontrolle, da Pfadteilung des SW Fehlerdatei ist nicht im falsch geantem Pfad abgelegt es unterstellt immer  das in Wurzel Oder Unterverzeichnis wie TE) ", myOpErrors, doShowBoxes)
                myOpErrors.Clear()

                For Each knk As Tuple(Of String, String, String, String, String, String) In prgNr
                    ' cJobPw is used both as the local source file, resolved against the current
                    ' directory, and as the suffix of the remote name. Because the picture
                    ' document type is passed, the upload uses the 4-minute timeout and the
                    ' image/jpeg content type.
                    myOpErrors.Add(knk.Item5 & ": " & httpWebRqPut(knk.Item1, knk.Item2, knk.Item3 & "/" & knk.Item4 & "/" & cJAstr & "/" & cUID & "/" & cUID & cJobPw, cJobPw, cUID, clsCldMblJobFunctions.cPicType))
                Next
                ausgabeTest &= htmlResultstring("13. Prüfung JA Modul File (SPEZ: nur als Kontrolle da JA Datei lokal nicht püflbar) ", myOpErrors, doShowBoxes)
                myOpErrors.Clear()

                For Each knk As Tuple(Of String, String, String, String, String, String) In prgNr
                    myOpErrors.Add(knk.Item5 & ": " & httpWebRqPut(knk.Item1, knk.Item2, knk.Item3 & "/" & knk.Item4 & "/" & cJAstr & "/" & cUID & "/" & cUID & cJobPw, cJobPw, cUID, clsCldMblJobFunctions.cPicType))
                Next
                ausgabeTest &= htmlResultstring("14. Prüfung JA Modul File, es wird eine PutAktion beendet da QP existiert (SPEZ: nur als Kontrolle da JA Datei lokal nicht prüflbar) ", myOpErrors, doShowBoxes)
                myOpErrors.Clear()

                For Each knk As Tuple(Of String, String, String, String, String, String) In prgNr
                    myOpErrors.Add(knk.Item5 & ": " & httpWebRqHead(knk.Item1, knk.Item2, knk.Item3 & "/" & knk.Item4 & "/" & cJAstr & "/" & cUID & "/" & cUID & ".zip"))
                Next
                ausgabeTest &= htmlResultstring("15. Prüfung JA Modul File (SPEZ: nur als Kontrolle da JA Datei lokal nicht prüflbar) ", myOpErrors, doShowBoxes)
                myOpErrors.Clear()

                For Each knk As Tuple(Of String, String, String, String, String, String) In prgNr
                    ' The local target is a relative folder name built from the label.
                    ' ExtractZipContents resolves it against the current directory, so each
                    ' endpoint unpacks into its own folder there.
                    myOpErrors.Add(knk.Item5 & ": " & httpWebRqGetFileTest(cJAstr, knk.Item1, knk.Item2, knk.Item3, cUID, cUID + ".zip", "UrlItem5 " + knk.Item5 + "pruefung/cloud.example"))
                Next
                ausgabeTest &= htmlResultstring("16. Prüfung TE File (SPEZ: Kontrolle), Komplet abgelegte TE wird in das Programmverzeichnis obererverzeichnis entpackt) ", myOpErrors, doShowBoxes)
                myOpErrors.Clear()

                For Each knk As Tuple(Of String, String, String, String, String, String) In prgNr
                    myOpErrors.Add(knk.Item5 & ": " & httpWebRqDelFile(knk.Item1, knk.Item2, knk.Item3, knk.Item4 + "/" & cJAstr + "/" & cUID + "/" & cUID + ".zip", knk.Item6))
                Next
                ausgabeTest &= htmlResultstring("17.(SPEZ: Alle Inhalte des JA Unterverzeichnisse werden gelöscht, da Pfadteilung des SW Fehlerdatei ist SW  unterstellt immer  das Fehlerdatei achon in obersten Vz. wie JA oder Te stehen sollte, aber nicht süberirrt wir) " & cJAstr & "/" & cUID & "/" & cUID & ".zip", myOpErrors, doShowBoxes)
                myOpErrors.Clear()

                For Each knk As Tuple(Of String, String, String, String, String, String) In prgNr
                    ' Passing Item4 as dDir deletes Item3/Item4/, the root created in step 3,
                    ' together with everything below it.
                    myOpErrors.Add(knk.Item5 & ": " & httpWebRqDelDir(knk.Item1, knk.Item2, knk.Item3, knk.Item4, knk.Item6))
                Next
                ausgabeTest &= htmlResultstring("18.(SPEZ: Löschen des Stammverzeichnnis  also Roots / Test verzeichnisses bei Restart SW notwendig. Sonst bestehen keine Vz. weitere Leerverzeichnisse mehr falsch abgelage Dateien zw. es wird gleich als 2.Layer der JA Verzeichnisse geprüft/erstellt .. bei Laufzeit darf  eigl. kein Stammverz vorhanden sein) ", myOpErrors, doShowBoxes)
                myOpErrors.Clear()


            End If

        Catch ex As System.Exception
            clsJvErr.jvErr(ex)
        End Try

        ' The Catch sits before this line, so the cursor is restored even when a step throws.
        System.Windows.Forms.Cursor.Current = Cursors.Default

        ' The collected report is always shown, whether the run finished or stopped at an
        ' exception.
        MsgBox(ausgabeTest)

        ' Because every step clears myOpErrors, a complete run returns an empty list. After an
        ' exception the list holds the entries of the step that was interrupted.
        Return myOpErrors

    End Function

    ''' <summary>
    ''' Concatenates records into text. Each inner list holds alternating keys and values, and
    ''' records are separated by commas. An empty list gives "".
    ''' </summary>
    Public Shared Function crtJsonString(ByVal params As List(Of List(Of String))) As String

        '#### JSON Erstellung

        Dim JsonParams As String = ""

        Dim lastRecCnt As Integer

        Try
            ' Each element of params is one record. lastRecCnt only serves to put a comma before
            ' every record except the first.
            For i As Integer = 0 To params.Count - 1

                Dim nextRecParams As List(Of String) = params(i)
                lastRecCnt = i

                If lastRecCnt > 0 Then JsonParams &= ","

                JsonParams &= "{"

                ' Stepping by 2 up to Count-2 pairs element j with j+1. A record with an odd count
                ' drops its last element, and a record with fewer than two elements adds no pairs.
                For j As Integer = 0 To nextRecParams.Count - 2 Step 2
                    If j > 0 Then JsonParams &= ","
                    JsonParams &= """" & nextRecParams(j)
                    JsonParams &= """" & ":" & """" & nextRecParams(j + 1) & """" & "}"
                Next

                JsonParams &= "]"

            Next

            ' Output shorter than 4 characters is discarded. With no records the text is still "",
            ' so no closing brace is added.
            If JsonParams.Length < 4 Then
                JsonParams = ""

            Else
                JsonParams &= "}"
            End If


        Catch ex As System.Exception
            clsJvErr.jvErr(ex)
        End Try

        Return JsonParams


    End Function

    ''' <summary>
    ''' Builds the file-name prefix for a stored SQL object under the application's OBJ\$$SQLSite$$
    ''' folder, in the form database.kind.name followed by a trailing dot. The caller adds the
    ''' extension.
    ''' </summary>
    Public Shared Function slGetFullProcName(ByVal Name As String, ByVal fdbName As String, ByVal typ As Integer) As String

        Dim sMode As String = ""
        Dim sDir As String = System.Windows.Forms.Application.StartupPath & "\OBJ\$$SQLSite$$\"

        Try
            ' typ 0 selects "Fct", 1 "Proc" and 2 "Trg". Any other value leaves the kind empty, so
            ' fdbName "F" with Name "P" gives "F..P.".
            Select Case typ
                Case 0
                    sMode = "Fct"
                Case 1
                    sMode = "Proc"
                Case 2
                    sMode = "Trg"
            End Select

            ' For example, fdbName "F", typ 1 and Name "P" give
            ' StartupPath\OBJ\$$SQLSite$$\F.Proc.P. with the trailing dot.
            Dim OutfName As String = sDir + fdbName + "." + sMode + "." + Name + "."

            Return OutfName
        Catch ex As System.Exception
            clsJvErr.jvErr(ex)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Chooses the status explanation for a plan. The plan's stored progress mode together with
    ''' vrgStatusID picks a specific text, and a generic text per status from 1 to 9 is the
    ''' fallback. _long selects the diagnostic form over the short German sentence.
    ''' </summary>
    Public Shared Function getMblStatusText(ByVal dbCon As DatenbankVerbindung, ByVal PlanId As Integer, ByVal vrgStatusID As Integer, Optional ByVal _long As Boolean = True) As String

        Dim Db As New DBDaten(dbCon) : Dim mblVerlaufText As String = ""

        Dim outTxt As String = ""

        ' PlanId is an Integer, so concatenating it into the query only ever inserts digits.
        Db.HoleDaten("Select " & cCJ.colPlanID & "," & cCJ.colMblVerlaufText & " From " & cCJ.Tab & " Where " & cCJ.colPlanID & " = " & PlanId & ";", True)
        ' When no row matches, mblVerlaufText stays "", which the Select below handles in the same
        ' branch as cCJ.mblVerlaufVa.
        If Db.Tabelle.Rows.Count > 0 Then mblVerlaufText = Db.Tabelle.Rows(0).Item(cCJ.colMblVerlaufText).ToString

        ' Select Case uses the first matching branch. For example, mode Bp with status 3 produces
        ' no text here, so the fallback supplies the text for status 3.
        Select Case mblVerlaufText
            Case cCJ.mblVerlaufVorgaenge
                Select Case vrgStatusID
                    ' The range includes both ends: statuses 3, 4, 5, 6, 7, 8 and 9 all take this
                    ' text.
                    Case 3 To 9
                        If _long Then outTxt = "BP_VrgStatusID: " & vrgStatusID & " " & mblVerlaufText Else outTxt = "Nach Bestätigt gestartet / Erledigt / BA = Achtung Datenüberprüfung"
                End Select
            Case cCJ.mblVerlaufBp
                If vrgStatusID <> 3 Then
                    If _long Then outTxt = "BP_VrgStatusID: " & vrgStatusID & " " & mblVerlaufText Else outTxt = "Nach Bestätigt gestartet / Erledigt / BA = Achtung Datenüberprüfung"
                End If
            ' Statuses other than 1, 2, 3 and 11 leave outTxt empty here. Status 5 with no job row
            ' therefore gets the fallback text for 5.
            Case cCJ.mblVerlaufVa, ""
                Select Case vrgStatusID
                    Case 1, 2, 3
                        If _long Then outTxt = "BP_VrgStatusID: " & vrgStatusID & " " & mblVerlaufText Else outTxt = "Nach Bestätigt gestartet / Erledigt / BA = Achtung Datenüberprüfung"
                    Case 11
                        If _long Then outTxt = "BP_VrgStatusID: " & vrgStatusID & " " & mblVerlaufText Else outTxt = " = Kein Status bisher Vorgang wurde abgebrochen."
                End Select
        End Select

        ' Statuses 0, 10, 11 or above 11 that no branch matched return "".
        If outTxt = "" Then
            Select Case vrgStatusID
                Case 1
                    outTxt = "Keiner der Plan - Status ist erreicht, es wurde noch kein Plan bisher gestartet."
                Case 2
                    outTxt = "Keiner der Plan - Status ist erreicht, es wurde noch kein Plan bisher beendet."
                Case 3
                    outTxt = "Keiner der Plan - Status ist erreicht, es wurde noch kein Plan bisher aktiv abgebrochen."
                Case 4
                    outTxt = "Keiner der Plan - Status ist erreicht, kein Datenverlauf vorhanden. Keine Daten erfasst oder nicht zutreffende Pläne/Plan - Kombinationen abgebrochen"
                Case 5
                    outTxt = "Keiner der Plan - Status ist erreicht, es wurde noch kein Plan einduetig per Sys ausgewertet bisher beendet."
                Case 6
                    outTxt = "Keiner der Plan - Status ist erreicht, es wurde noch kein Plan einduetig per Sys ausgewertet bisher beendet."
                Case 7
                    outTxt = "Keiner der Plan - Status ist erreicht, es wurde noch kein Plan bisher aktiv abgebrochen."
                Case 8
                    outTxt = "Keiner der Plan - Status ist erreicht, es wurden JA/Anl-Pläne gestartet, aber noch kein erlaubter Bp-Status gesetzt."
                Case 9
                    outTxt = "Keiner der Plan - Status ist erreicht, es wurde kein Plan im Vorgangs - Verlauf abgebrochen."
            End Select

        End If

        Return outTxt

    End Function

    ''' <summary>
    ''' Creates lUrl/directory/ with MKCOL. On 201 the response body is drained and a fixed message
    ''' is returned; any other success code returns the enum name of the status, such as "OK".
    ''' </summary>
    Public Shared Function httpWebDavMdxxx(lUrl As String, user As String, pw As String, directory As String) As String
        Dim statusDesc As String = ""

        ' Either way exactly one slash separates base and directory, and the next line ensures a
        ' trailing slash.
        If Not (lUrl.EndsWith("/")) Then
            lUrl = lUrl & "/" & directory
        Else
            lUrl = lUrl & directory
        End If
        If Not (lUrl.EndsWith("/")) Then lUrl = lUrl & "/"
        Dim req As HttpWebRequest = CType(WebRequest.Create(lUrl), HttpWebRequest)
        req.Method = "MKCOL"
        SetBasicAuthHeader(req, user, pw)
        Dim resp As HttpWebResponse
        Try
            resp = CType(req.GetResponse(), HttpWebResponse)
            ' HttpStatusCode.ToString gives the enum name, so this is the result whenever the
            ' status is not 201.
            statusDesc = resp.StatusCode.ToString
            If resp.StatusCode = HttpStatusCode.Created Then
                Dim str As Stream = resp.GetResponseStream()
                Dim totalBytesToRead As Integer = CInt(resp.ContentLength)
                Dim totalBytesRead As Integer = 0
                Dim ms As MemoryStream
                Dim buffer As Byte() = New Byte(totalBytesToRead) {}
                Using strReader As Stream = str
                    Do
                        totalBytesRead += str.Read(buffer, totalBytesRead, totalBytesToRead - totalBytesRead)
                    Loop While totalBytesRead <> totalBytesToRead
                    ms = New MemoryStream(buffer)
                End Using
                resp.Close()
                resp.Dispose()
                str.Close()
                ms.Close()
                statusDesc = "Prüfverz. wurde erstellt."
            End If

        Catch ex As System.Exception
            statusDesc = htmlShortFehler(ex.Message, "httpWebDav2: ")
        Finally
            req.Abort()
            req = Nothing
            resp = Nothing
        End Try
        Return statusDesc

    End Function

    ''' <summary>
    ''' Probes the connection by creating a test collection with MKCOL. The result is "Connection
    ''' ok." on 201, the status enum name for other success codes, or htmlShortFehler text on
    ''' failure.
    ''' </summary>
    Public Shared Function httpWebDavChkConxxx(lUrl As String, user As String, pw As String) As String

        Dim statusDesc As String = ""

        ' The branches depend on the trailing slash. "B" becomes "B/", so the MKCOL targets the
        ' base itself, while "B/" becomes "B/TEtestnutzer".
        If Not (lUrl.EndsWith("/")) Then
            lUrl = lUrl & "/"
        Else
            lUrl = lUrl & "TEtestnutzer"
        End If
        Dim req As HttpWebRequest = CType(WebRequest.Create(lUrl), HttpWebRequest)
        req.Method = "MKCOL"
        req.Timeout = WebtimeOut

        SetBasicAuthHeader(req, user, pw)
        Dim resp As HttpWebResponse
        Try
            resp = CType(req.GetResponse(), HttpWebResponse)
            statusDesc = resp.StatusCode.ToString
            If resp.StatusCode = HttpStatusCode.Created Then
                Dim str As Stream = resp.GetResponseStream()
                Dim totalBytesToRead As Integer = CInt(resp.ContentLength)
                Dim totalBytesRead As Integer = 0
                Dim ms As MemoryStream
                Dim buffer As Byte() = New Byte(totalBytesToRead) {}
                Using strReader As Stream = str
                    Do
                        totalBytesRead += str.Read(buffer, totalBytesRead, totalBytesToRead - totalBytesRead)
                    Loop While totalBytesRead <> totalBytesToRead
                    ms = New MemoryStream(buffer)
                End Using
                resp.Close()
                resp.Dispose()
                str.Close()
                ms.Close()
                statusDesc = "Connection ok."
            End If

        Catch ex As System.Exception
            statusDesc = htmlShortFehler(ex.Message, "httpWebDav: ")
        Finally
            req.Abort()
            req = Nothing
            resp = Nothing
        End Try
        Return statusDesc

    End Function

    ''' <summary>
    ''' Works like httpWebRqPut but without a per-type timeout. It reports only a fixed success text
    ''' containing docType and the URL, never the status code.
    ''' </summary>
    Public Shared Function httpWebDavPutxxx(user As String, pw As String, destUrlFull As String, srcFile As String, UID As String, docType As String) As String
        Dim statusDesc As String = ""

        Dim myReq As HttpWebRequest = CType(WebRequest.Create(destUrlFull), HttpWebRequest)
        myReq.Method = "PUT"
        SetBasicAuthHeader(myReq, user, pw)

        Try
            Select Case docType
                Case clsCldMblJobFunctions.cPicType
                    myReq.ContentType = "image/jpeg"
                Case clsCldMblJobFunctions.cMasterKey
                    myReq.ContentType = "application/octet-stream"
            End Select


            ' Create a stream to be uploaded
            Using rsFile As FileStream = File.OpenRead(srcFile)
                Using rs As Stream = myReq.GetRequestStream()
                    Dim bufferSize As Integer = 1024
                    Dim bytes As Byte() = New Byte(bufferSize - 1) {}
                    Dim bytesRead As Integer = 0

                    bytesRead = rsFile.Read(bytes, 0, bufferSize)
                    While bytesRead > 0
                        rs.Write(bytes, 0, bytesRead)
                        bytesRead = rsFile.Read(bytes, 0, bufferSize)
                    End While
                End Using
            End Using

            Using rwJobCopy As WebResponse = myReq.GetResponse()
                Using inSRJobCopy As StreamReader = New StreamReader(rwJobCopy.GetResponseStream())

                    ' The response body is read fully and then replaced by the fixed text on the
                    ' next line, so the body only drains the stream.
                    statusDesc = inSRJobCopy.ReadToEnd()

                    statusDesc = docType & ": Datei wurde erstellt/geändert! " & destUrlFull

                End Using

            End Using

        Catch ex As System.Exception
            clsJvErr.jvErr(ex, True, "Kein HTTP Web Fehler erkannt: " & docType & ": ", "", True)
            statusDesc = htmlShortFehler(ex.Message, "httpWebDavPut")
        Finally
            myReq.Abort()
            myReq = Nothing
        End Try
        Return statusDesc

    End Function

    ''' <summary>
    ''' Works like httpWebRqPutStatFile without a timeout. On success it returns the
    ''' cCldMblStatusFileText constant instead of a status-code message.
    ''' </summary>
    Public Shared Function httpWebDavPutStatFileXXX(mobileUser As String, cloudUser As String, pw As String, destUrlFull As String, UID As String, stat As String) As String
        Dim statusDesc As String = ""

        Dim newDestUrl As String = destUrlFull & "/" & mobileUser & "/" & UID & "/" & UID & stat
        destUrlFull = newDestUrl


        Dim myReq As HttpWebRequest = CType(WebRequest.Create(destUrlFull), HttpWebRequest)

        myReq.Method = "PUT"
        SetBasicAuthHeader(myReq, cloudUser, pw)

        Try
            myReq.ContentType = "application/octet-stream"

            ' Create a stream to be uploaded
            Dim MemStream As New MemoryStream
            Dim tw As New StreamWriter(MemStream)


            tw.Write("^/Verunft.setup.exe")

            Using rs As Stream = myReq.GetRequestStream()
                Dim bufferSize As Integer = 1024
                Dim bytes As Byte() = New Byte(bufferSize - 1) {}
                Dim bytesRead As Integer = 0

                bytesRead = MemStream.Read(bytes, 0, bufferSize)
                While bytesRead > 0
                    rs.Write(bytes, 0, bytesRead)
                    bytesRead = MemStream.Read(bytes, 0, bufferSize)
                End While
            End Using
            tw.Flush()
            tw.Close()
            MemStream.Close()

            Using rwCopy As WebResponse = myReq.GetResponse()
                Using inSRJobCopy As StreamReader = New StreamReader(rwCopy.GetResponseStream())

                    statusDesc = inSRJobCopy.ReadToEnd()

                    statusDesc = cCldMblStatusFileText

                End Using
            End Using

        Catch ex As System.Exception
            clsJvErr.jvErr(ex, True, "Kein HTTP Web Fehler erkannt: " & destUrlFull & ": ", "", True)
            statusDesc = htmlShortFehler(ex.Message, "httpWebDavPutStatFile: ")
        Finally
            myReq.Abort()
            myReq = Nothing
        End Try
        Return statusDesc

    End Function

    ''' <summary>
    ''' Downloads base/mobileUser/UID/UID.zip into memory and unpacks it into localDestFile. It
    ''' returns "Datei wurde geladen! " on 200, "" for other success codes, and "" after logging on
    ''' any failure.
    ''' </summary>
    Public Shared Function httpWebDavGetFilexxx(mobileUser As String, cloudUser As String, pw As String, destUrlFull As String, UID As String, localDestFile As String) As String
        Dim statusDesc As String = ""

        Dim newDestUrl As String = destUrlFull & "/" & mobileUser & "/" & UID & "/" & UID & ".zip"
        destUrlFull = newDestUrl


        Dim myReq As HttpWebRequest = CType(WebRequest.Create(destUrlFull), HttpWebRequest)
        myReq.Method = "GET"
        ' AddRange(0) adds a Range header asking for the content from byte 0 to the end.
        myReq.AddRange(0)
        SetBasicAuthHeader(myReq, cloudUser, pw)
        Dim myRep As HttpWebResponse

        Try
            myRep = CType(myReq.GetResponse(), HttpWebResponse)

            If myRep.StatusCode = HttpStatusCode.OK Then
                Dim stream As Stream = myRep.GetResponseStream()
                Dim totalBytesToRead As Integer = CInt(myRep.ContentLength)
                Dim totalBytesRead As Integer = 0
                Dim ms As MemoryStream
                Dim buffer As Byte() = New Byte(totalBytesToRead) {}
                Using strReader As Stream = stream
                    Do
                        totalBytesRead += stream.Read(buffer, totalBytesRead, totalBytesToRead - totalBytesRead)
                    Loop While totalBytesRead <> totalBytesToRead
                    ' The buffer is wrapped without copying, and ExtractZipContents reads it from
                    ' position 0. The unpack result does not change the returned text.
                    ms = New MemoryStream(buffer)
                    'hier localDestFile Entpacken z.B als Ja Datei....
                    ExtractZipContents(ms, localDestFile)

                End Using
                myRep.Close()
                myRep.Dispose()
                stream.Close()
                ms.Close()
                statusDesc = "Datei wurde geladen! "
            End If


        Catch ex As System.Exception
            clsJvErr.jvErr(ex)

            Return ""

        Finally
            myReq.Abort()
            myReq = Nothing
            myRep = Nothing

        End Try


        Return statusDesc


    End Function

    ''' <summary>
    ''' Sends a HEAD request and returns "Verzeichnis ist vorhanden." only for 200. Other success
    ''' codes give "", and failures give htmlShortFehler text.
    ''' </summary>
    Public Shared Function httpWebDavGetHeadxxx(user As String, pw As String, destUrlFull As String) As String
        Dim statusDesc As String = ""

        Dim req As HttpWebRequest = CType(WebRequest.Create(destUrlFull), HttpWebRequest)
        req.Method = "HEAD"
        req.Timeout = WebtimeOut
        SetBasicAuthHeader(req, user, pw)
        Try
            Dim resp As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)
            If resp.StatusCode = HttpStatusCode.OK Then
                statusDesc = "Verzeichnis ist vorhanden."
            End If
        Catch ex As System.Exception
            statusDesc = htmlShortFehler(ex.Message, "httpWebDavGetHead: ")
        End Try

        req.Abort()
        req = Nothing

        Return statusDesc

    End Function

    ''' <summary>
    ''' Builds the same URL as httpWebRqDel. It reports "Der Vorgang wurde gestartet!" on 204 and
    ''' maps any result containing "404" to "OK".
    ''' </summary>
    Public Shared Function httpWebDavDel(mobileUser As String, cloudUser As String, pw As String, destUrlFull As String, UID As String, stat As String) As String
        Dim statusDesc As String = ""

        If Not (destUrlFull.EndsWith("/")) Then destUrlFull = destUrlFull & "/"
        If Not (destUrlFull.EndsWith("/")) Then destUrlFull &= "/"
        If stat = "" Then
            destUrlFull &= mobileUser & "/" & UID
        Else
            destUrlFull &= mobileUser & "/" & UID & "/" & UID & stat
        End If

        Dim req As HttpWebRequest = CType(WebRequest.Create(destUrlFull), HttpWebRequest)
        req.Method = "DELETE"

        SetBasicAuthHeader(req, cloudUser, pw)
        Dim resp As HttpWebResponse
        Try
            resp = CType(req.GetResponse(), HttpWebResponse)

            ' Only 204 No Content is treated as success, and its body is drained before the
            ' response is closed.
            If resp.StatusCode = HttpStatusCode.NoContent Then
                Dim str As Stream = resp.GetResponseStream()
                Dim totalBytesToRead As Integer = CInt(resp.ContentLength)
                Dim totalBytesRead As Integer = 0
                Dim ms As MemoryStream
                Dim buffer As Byte() = New Byte(totalBytesToRead) {}
                Using strReader As Stream = str
                    Do
                        totalBytesRead += str.Read(buffer, totalBytesRead, totalBytesToRead - totalBytesRead)
                    Loop While totalBytesRead <> totalBytesToRead
                    ms = New MemoryStream(buffer)
                End Using
                resp.Close()
                str.Close()
                ms.Close()
                statusDesc = "Der Vorgang wurde gestartet! " & destUrlFull
            End If
        Catch ex As System.Exception
            statusDesc = htmlShortFehler(ex.Message, "httpWebDavDel: ")
        End Try

        ' An already missing target counts as success, the same rule httpWebRqDel2 applies.
        If statusDesc.Contains("404") Then statusDesc = "OK"
        req.Abort()
        req = Nothing
        resp = Nothing

        Return statusDesc

    End Function

    ''' <summary>
    ''' Differs from htmlShortFehler in that the tag gets a "From: " prefix and is appended only in
    ''' the branch for no status and no ": ". When a code is found it returns just the text from
    ''' "401" onwards, without the added hints.
    ''' </summary>
    Private Shared Function htmlShortFehlerXXXDav20190810(ByVal msg As String, Optional ByVal addMsg As String = "") As String

        Dim outMsg As String = ""

        If addMsg <> "" Then addMsg = "From: " & addMsg

        Try
            ' The same test as in htmlShortFehler: true only when the message contains neither ":
            ' " nor "401".
            If msg.IndexOf(": ") - msg.IndexOf("401") - 1 = -1 Then
                outMsg = "Kein HTTP Web Fehler erkannt: " & msg & ": !!Achtung kein/falsches Passwort -Nr. erkannt!!" & addMsg
            Else
                outMsg = msg.Substring(Math.Max(0, msg.IndexOf("401")))
            End If

        Catch ex As System.Exception
        End Try

        Return outMsg

    End Function

    ''' <summary>
    ''' Checks whether the customer's folder on the cloud server can be reached. It returns "OK", a
    ''' message from the server check, or a German error text.
    ''' </summary>
    Public Shared Function mblChkCstIsPaired(ByVal dbCon As DatenbankVerbindung, idCst As Integer) As String

        ' This is the default result, so an exception anywhere below, such as a missing cloud or
        ' customer row, returns this text after logging.
        Dim outTxt As String = "Fehler in der Verifikation des Kommunikationspartners"

        Try

            Dim dbZp As New DBDaten(dbCon) : Dim dbEmpf As New DBDaten(dbCon)

            Dim mdxXDir As String = "" : Dim CldServerUri As String = "" : Dim CstCldComannAcc As String = ""

            ' Only the first row of the cloud table is used, and the stored password and server
            ' address are decrypted before use.
            dbZp.HoleDaten("Select " & cCld.colCldUser & "," & cCld.colCldPwCrypt & "," & cCld.colCldWbDmsSrvUri & " from " & cCld.tableName, True)

            CstCldComannAcc = dbZp.Tabelle.Rows(0).Item(cCld.colCldUser).ToString
            Dim pw As String = clsVerschl.TextEntschluesseln(dbZp.Tabelle.Rows(0).Item(cCld.colCldPwCrypt).ToString)
            CldServerUri = clsVerschl.TextEntschluesseln(dbZp.Tabelle.Rows(0).Item(cCld.colCldWbDmsSrvUri).ToString)

            dbEmpf.HoleDaten("Select " & cCst.colCstXc2DmsDef & " from " & cCst.tableName & " Where " & cCst.colCstId & " = " & idCst, True)
            mdxXDir = dbEmpf.Tabelle.Rows(0).Item(cCst.colCstXc2DmsDef).ToString

            ' The checked path is account/customer folder + cJsonFiletyp.
            Dim rtnMsg As String = httpWebRqHead(CldServerUri, pw, CstCldComannAcc & "/" & mdxXDir & cJsonFiletyp)

            ' Of the strings httpWebRqHead returns, only the isSecured shortcut "200 OK" starts
            ' with "200 ", so "OK" requires the server URL to contain "/One/".
            If Not (rtnMsg.StartsWith("HTTP Web Fehler:")) And (rtnMsg.StartsWith("200 ")) Then
                outTxt = "OK"
            Else


                ' A result that starts with cDavErrPreTxt is passed through to the caller
                ' unchanged.
                If rtnMsg.StartsWith(cDavErrPreTxt) Then
                    outTxt = rtnMsg

                Else
                    outTxt = "Fehler/kein Status abholbar"

                    ' Any other result that still contains the HTTP error prefix is reported as
                    ' the recipient's root folder having been deleted.
                    If rtnMsg.Contains("HTTP Web Fehler:") Then
                        outTxt &= ": Empfänger-Stamm(TE) wurde gelöscht."
                    End If

                End If

            End If


        Catch ex As System.Exception
            clsJvErr.jvErr(ex)
        End Try

        Return outTxt


    End Function

    ''' <summary>
    ''' Unpairs a customer's devices. It deletes the customer's cloud folder, and only if that
    ''' succeeds does it remove the local picture folders, reset the related jobs and save new
    ''' transfer statuses. It returns the last step's text, or an abort text if the user cancels.
    ''' </summary>
    Public Shared Function mblBreakHands(ByVal dbCon As DatenbankVerbindung, idCst As Integer, silent As Boolean, Optional ByVal delPics As Boolean = False) As String

        '<Cloud>

        Dim srvPath As String = ""
        Dim outTxt As String = ""
        Dim pw As String = ""
        Dim cstHands As New DBDaten(dbCon)

        ' These rows drive the local cleanup below. At this point their count is used only to word
        ' the confirmation message.
        cstHands.HoleDaten("Select " & cCstBa.colCstBaID & "," & cCstBa.colCstBaBaPicsPath & " From " & cCstBa.tableName & " Where " & cCstBa.colcstID & "=" & idCst & ";", True)
        If cstHands.Tabelle.Rows.Count > 0 Then
            srvPath = "Es wurden Handsackdaten gefunden"
        Else
            srvPath = "Es wurden keine Handsackdaten gefunden"
        End If


        ' Cancel returns before any cloud or database change. With silent True, no confirmation is
        ' asked.
        If Not (silent) Then
            If MsgBox(vbNewLine & srvPath & vbNewLine & "Wollen Sie die Zuordnungen Handsackdaten und Verzeichnisse wirklich löschen?" _
                       & vbNewLine & vbNewLine, MsgBoxStyle.OkCancel, "Bei Fehlern ist eine neue Koppelung der Geräte der TE/JA nötig !") = MsgBoxResult.Cancel Then Return "Abbruch des Array-Löschvorgangs"
        End If

        Try

            Dim mydbZp As New DBDaten(dbCon) : Dim sCmd As String = "Select " & cCldMblJobConst.colJobCstTeID & ", " & cCldMblJobConst.colJobCstTeEmpfUri & " FROM " & cCldMblJobConst.Tab & " Where " & cCldMblJobConst.colJobCstTeID & " = " & idCst & " ;" : Dim cldSrvUri As String = ""
            mydbZp.HoleDaten(sCmd, True)
            ' When no job row names a folder, no DELETE is sent. cDavErrNoMOI is then accepted by
            ' the condition below, so local cleanup still runs.
            If mydbZp.Tabelle.Rows.Count = 0 Then
                outTxt = cDavErrNoMOI
            Else
                Dim teDir As String = mydbZp.Tabelle.Rows(0).Item(cCst.colCstName1).ToString
                cldSrvUri = mydbZp.Tabelle.Rows(0).Item(cCldMblJobConst.colJobCstTeEmpfUri).ToString
                Dim cldUser As String = clsVerschl.TextEntschluesseln(mydbZp.Tabelle.Rows(0).Item(cCld.colCldWbDmsSrvUri).ToString)
                pw = clsVerschl.TextEntschluesseln(mydbZp.Tabelle.Rows(0).Item(cCld.colCldPwCrypt).ToString)

                ' Ensures the server URI ends with "/" and then appends the customer folder name
                ' as the target of the DELETE.
                If Not (cldSrvUri.EndsWith("/")) Then cldSrvUri &= "/"
                cldSrvUri &= "/" & teDir
                outTxt = httpWebRqDel2(cldUser, pw, cldSrvUri)
            End If

            ' Local cleanup and database updates run only when the cloud delete succeeded (204,
            ' or "OK" for a folder already gone) or no job names a folder to delete.
            If outTxt = "OK" Or outTxt.Contains(": Pfad erfolgreich gelöscht! ") Or outTxt = cDavErrNoMOI Then

                If cstHands.Tabelle.Rows.Count > 0 Then

                    '<Cloud>
                    Dim rw As New DBDaten(dbCon)
                    For Each rwHands As DataRow In cstHands.Tabelle.Rows

                        'Check ob Pfad denoch gelöscht werden kann
                        Dim cstVaDir As New DirectoryInfo((rwHands(cCstBa.colCstBaBaPicsPath).ToString))
                        Dim pdfFileCount As Integer = cstVaDir.GetFiles().Count
                        ' An empty picture folder is always removed. A folder with files is
                        ' removed only when delPics is True; otherwise the user is told to empty
                        ' it and processing goes on with the next row.
                        If pdfFileCount = 0 Then cstVaDir.Delete() Else If delPics Then cstVaDir.Delete() Else MsgBox("Das Bilderverzeichnis konnte nicht gelöscht werden. Bitte leeren sie das Verzeichnis oder befragen sie ihren PC-Admin: " & cstVaDir.Name.ToString)


                        ' The previous transfer status is copied into the DatenTransDate column
                        ' before the status becomes 11.
                        rwHands(cCstBa.colCstBaDatenTransDate) = rwHands(cCstBa.colCstBaDatenTransStatusID).ToString
                        rwHands(cCstBa.colCstBaDatenTransStatusID) = 11

                        'Rückmeldung Job to done und Log

                        rw.HoleDaten("SELECT " & cCldMblJobConst.colVrgStatusID & "," & cCldMblJobConst.colVrgLauftext & " FROM " & cCldMblJobConst.Tab & " Where " & cCldMblJobConst.colCldMblJobID & "=" & rwHands(cCstBa.colCldMblJobId).ToString & ";", True)

                        ' The job linked to this row is reset to status 0 with an empty progress
                        ' text and saved at once, so each job is saved separately from the
                        ' customer rows.
                        If rw.Tabelle.Rows.Count > 0 Then
                            rw.Tabelle.Rows(0).Item(cCldMblJobConst.colVrgStatusID) = 0
                            rw.Tabelle.Rows(0).Item(cCldMblJobConst.colVrgLauftext) = ""

                            rw.Speichern()
                        End If

                    Next

                    ' The status changes made to the customer's rows in the loop are written here
                    ' in one save.
                    cstHands.Speichern()
                    '</Cloud>

                End If

                ' Rows(0) requires the customer row to exist. If it does not, the exception is
                ' logged and outTxt keeps the result of the cloud delete.
                Dim db As New DBDaten(dbCon)
                db.HoleDaten(("Select * From " & cCst.tableName & " Where " & cCst.colCstId & "= " & idCst), True)
                db.Tabelle.Rows(0).Item(cCst.colccstSendMobileInvDat) = 0
                db.Speichern()

                ' The deletion-complete constant is returned only when the whole cleanup branch
                ' ran without an exception.
                outTxt = cCldMblStatCldFileDeleted
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex)
        End Try
        Return outTxt
    End Function

    ''' <summary>
    ''' For each of the customer's device rows, looks at the UID folder on the cloud server. It
    ''' deletes the folder when neither the JSON file nor the status file is there, and marks the
    ''' row with transfer status 12.
    ''' </summary>
    Public Shared Function ClearCstVrgDirs(ByVal dbCon As DatenbankVerbindung, ByVal idCst As Integer) As Boolean

        Dim dbZ As New DBDaten(dbCon)
        Dim dbCst As New DBDaten(dbCon)
        Dim rwHandsackTE As New DBDaten(dbCon)

        Dim mdxXDir As String = "" : Dim DavPath As String = ""

        ' There is no Try here: a missing cloud configuration row or customer row throws to the
        ' caller.
        dbZ.HoleDaten("Select " & cCld.colCldWbDmsSrvUri & "," & cCld.colCldPwCrypt & "," & cCld.colCldUser & " from " & cCld.tableName, True)
        dbCst.HoleDaten("Select " & cCst.colCstName1 & "," & cCst.colCstUidMV9999 & " from " & cCst.tableName & " Where " & cCst.colCstId & " = " & idCst & ";", True)
        rwHandsackTE.HoleDaten("SELECT * from " & cCstBa.tableName & " WHere " & cCstBa.colCstBaID & " = " & idCst & cCstBa.CommAfterWhereCstIsTE, True)

        Dim srvPath As String = dbZ.Tabelle.Rows(0).Item(cCld.colCldUser).ToString

        Dim pw As String = clsVerschl.TextEntschluesseln(dbZ.Tabelle.Rows(0).Item(cCld.colCldPwCrypt).ToString)
        Dim CldServerUri As String = clsVerschl.TextEntschluesseln(dbZ.Tabelle.Rows(0).Item(cCld.colCldWbDmsSrvUri).ToString)

        mdxXDir = dbCst.Tabelle.Rows(0).Item(cCst.colCstName1).ToString

        ' Without device rows nothing is contacted or changed.
        If rwHandsackTE.Tabelle.Rows.Count > 0 Then

            Dim rtnMsg As String

            For Each rwHandsack As DataRow In rwHandsackTE.Tabelle.Rows

                DavPath = rwHandsack(cCstBa.colCstBaUID).ToString

                rtnMsg = httpWebRqHead(CldServerUri, pw, srvPath & "/" & mdxXDir & "/" & DavPath)

                ' httpWebRqHead returns a string starting with "200" only through the isSecured
                ' shortcut, so this branch is taken only when the server URI contains "/One/".
                If rtnMsg.StartsWith("200") Then
                    ' If either the JSON file or the status file still exists in the UID folder,
                    ' the folder and the row are left unchanged.
                    If httpWebRqHead(CldServerUri, pw, srvPath & "/" & mdxXDir & "/" & DavPath & "/" & DavPath & cJsonFiletyp).StartsWith("200") Then Continue For
                    If httpWebRqHead(CldServerUri, pw, srvPath & "/" & mdxXDir & "/" & DavPath & "/" & DavPath & cCldMblStatusFileText).StartsWith("200") Then Continue For

                    ' With an empty stat, httpWebRqDel removes the UID folder itself rather than
                    ' one file inside it.
                    httpWebRqDel(mdxXDir, CldServerUri, pw, srvPath, DavPath, "")
                    rwHandsack(cCstBa.colCstBaDatenTransDate) = rwHandsack(cCstBa.colCstBaDatenTransStatusID)
                    rwHandsack(cCstBa.colCstBaDatenTransStatusID) = 12

                Else

                    ' When the folder check does not return "200", the row is marked with status
                    ' 12 and the table is saved immediately.
                    rwHandsack(cCstBa.colCstBaDatenTransDate) = rwHandsack(cCstBa.colCstBaDatenTransStatusID)
                    rwHandsack(cCstBa.colCstBaDatenTransStatusID) = 12

                    'Rückmeldung Job to to and Log done

                    rwHandsackTE.Speichern()

                End If

            Next
        End If

        ' The function returns False on every path.
        Return False

    End Function

End Class
