' Gathers helpers for a mobile-app cloud upload, bitmap scaling and compression, registry access
' and date-to-string conversion. In clsMbl, updateJson2 drives the upload: mblFillLiCloud reads
' the cloud access data, mblFillLiCust reads the user's stock address, mblCrtJson builds the JSON
' from the matching offer rows, and mblUploadJson writes it to a temporary file and sends it. The
' cloud and customer lists are read by position, so the order in which the fill methods add
' entries must stay as it is. Errors are reported through jvErr and turned into empty or marker
' return values rather than passed on.
Imports System.IO
Imports MessagingToolkit.QRCode
Imports MessagingToolkit.QRCode.Codec
Imports System.Data.SqlClient
Imports combit.ListLabel26
Imports System.Management
Imports System.Drawing.Drawing2D
Imports Ionic.Zip
Imports System.Text
Imports SQLitePCL
Imports Microsoft.Data.Sqlite

''' <summary>
''' All members are Shared except pfcDateToRegString in clsRegistry; the mobile members share no
''' state and pass data only through the returned lists.
''' </summary>
Public Class clsMbl

    'checkt bei Verwendung der Mobile App ob der Zugriff auf die Cloud funktioniert
    Public Shared Function mblChkCloud(dbCon As DatenbankVerbindung, silent As Boolean) As List(Of String)
        'wenn ja: return Liste {"OK", URI, Account, PW}
        'wenn false: return Liste "" = false
        'wenn return{"keinZugriffsdaten"}, dann bisher nicht eingegeben
        Dim li As New List(Of String)
        Try

            'lade Zugriffsdaten
            Dim dv As DBDaten
            Dim _url As String = ""
            Dim _acc As String = ""
            Dim _pw As String = ""
            Dim erg As String = ""
            dv = New DBDaten(dbCon)
            dv.HoleDaten(1064, True)
            If dv.Tabelle.Rows.Count > 0 Then
                _url = dv.Tabelle.Rows(0)(1055).ToString
                ' Both branches give exactly one slash between the stored base and the cloud path,
                ' whether or not the base already ends with one.
                If _url.EndsWith("/") Then
                    _url += "System/Electron/wwMblCloud"
                Else
                    _url += "/System/Electron/wwMblCloud"
                End If
                _acc = clsVerschl.TextEntschluesseln(dv.Tabelle.Rows(0)(1142).ToString)
                _pw = clsVerschl.TextEntschluesseln(dv.Tabelle.Rows(0)(1151).ToString)
                erg = dv.Tabelle.Rows(0)(2657).ToString

                Dim stcode As String = clsWeb.httpWebRqHead(_acc, _pw, _url)
                ' The status check ignores case, so any reply text starting with "ok" counts as
                ' success.
                If stcode.ToUpper.StartsWith("OK") Then
                    li.Add("OK")
                Else
                    ' The Boolean is converted to the string "False" when added to the List(Of
                    ' String), which is what the "False" case below matches.
                    li.Add(False)
                End If
                li.Add(_url)
                li.Add(_acc)
                li.Add(_pw)
                li.Add(erg)
            Else
                li.Add("keinZugriffsdaten")
            End If

            ' Messages are shown only when silent is False; the list is returned either way, so
            ' callers can test li(0) themselves.
            Select Case li(0)
                Case "keinZugriffsdaten"
                    If silent = False Then MsgBox("Kein Cloud-Zugriff eingegeben: " & vbCrLf & vbCrLf &
                                                        "Diese Wartungsfunktion benötigt die Files für die Mobil App," & vbCrLf &
                                                        "welche aktuell nicht mehr auf dem Server, sondern in einem kostenlosen Dienst" & vbCrLf &
                                                        "liegen." & vbCrLf & vbCrLf &
                                                        "Dienst anlegen: [ webdav-cloud-server.de ]" & vbCrLf &
                                                        "Daten eintragen: [Einstellungen / F2] --> Cloud", vbInformation, gecnMbl)


                Case "False"
                    If silent = False Then MsgBox("Login not OK: ", vbInformation, gecnMbl)

            End Select

        Catch ex As Exception
            jvErr(ex, True, "", , , gecnMbl)
        End Try
        Return li
    End Function

    ''' <summary>
    ''' Loads the same data as mblChkCloud but makes no request and always marks the list "ok" when
    ''' a row exists, so entries 1 to 4 (URL, account, password, extra value) are at the same
    ''' positions as in mblChkCloud.
    ''' </summary>
    Public Shared Function mblFillLiCloud(dbCon As DatenbankVerbindung) As List(Of String)
        'wenn ja: return Liste {"ok", URI, Account, PW}
        'wenn false: return Liste "" = false
        'wenn return{"keinZugriffsdaten"}, dann bisher nicht eingegeben
        Dim li As New List(Of String)
        Try

            'lade Zugriffsdaten
            Dim _url As String = ""
            Dim _acc As String = ""
            Dim _pw As String = ""
            Dim _erg As String = ""
            Dim dv As New DBDaten(dbCon)
            dv.HoleDaten(1064, True)
            If dv.Tabelle.Rows.Count > 0 Then
                _url = dv.Tabelle.Rows(0)(1055).ToString
                If _url.EndsWith("/") Then
                    _url += "System/Electron/wwMblCloud"
                Else
                    _url += "/System/Electron/wwMblCloud"
                End If
                _acc = clsVerschl.TextEntschluesseln(dv.Tabelle.Rows(0)(1142).ToString)
                _pw = clsVerschl.TextEntschluesseln(dv.Tabelle.Rows(0)(1151).ToString)
                _erg = dv.Tabelle.Rows(0)(2657).ToString

                li.Add("ok")
                li.Add(_url)
                li.Add(_acc)
                li.Add(_pw)
                li.Add(_erg)
            Else
                li.Add("keinZugriffsdaten")
            End If

        Catch ex As Exception
            jvErr(ex, True, "", , , gecnMbl)
        End Try
        Return li

    End Function

    ''' <summary>
    ''' Looks up the user account by _uid, takes its stored address ID and returns three values of
    ''' that address, the third decrypted. The list stays empty when the ID is empty, when not
    ''' exactly one address row matches, or when CInt(_uid) or an access to a missing account row
    ''' throws.
    ''' </summary>
    Public Shared Function mblFillLiCust(_uid As String, _dbCon As DatenbankVerbindung) As List(Of String)
        'füllt die Liste für das spätere Uploaden 
        'Rückgabe Liste: {LagerID, btLieferanschrift, btLieferanschrift}
        Dim li As New List(Of String)

        Dim lagerid As String = ""
        Dim adrId As String = ""
        Dim dbBK As New DBDaten(_dbCon)
        Dim dbAdr As New DBDaten(_dbCon)

        Try
            dbBK.HoleDaten("Select * from wwBenutzerkonto where wwBenutzerkonto.wwBenutzerkontoID=" & CInt(_uid), True)
            lagerid = dbBK.Tabelle.Rows(0)(1706).ToString
            ' An empty string compares equal to Nothing in Visual Basic, so an empty ID also skips
            ' the address query.
            If not lagerid = Nothing then 
                dbAdr.HoleDaten("select * from adresse where adresse.AdresseID=" & CInt(lagerid), True)
                If dbAdr.AnzahlZeilen = 1 Then
                    li.Add(dbAdr.Tabelle.Rows(0)(1695).ToString)
                    li.Add(dbAdr.Tabelle.Rows(0)(1690).ToString)
                    li.Add(clsVerschl.TextEntschluesseln(dbAdr.Tabelle.Rows(0)(1762).ToString).ToString)
                End If
            End If

        Catch ex As Exception
            jvErr(ex, True, "", , , gecnMbl)
        End Try

        Return li

    End Function

    ''' <summary>
    ''' Builds "yyyy-MM-dd HH:mm:ss" by hand, padding each one-digit part with a leading zero, e.g.
    ''' month 3, day 5, hour 9, minute 7 give "-03-05 09:07"; the hour comes from Date.Hour, so it
    ''' is on a 24-hour clock.
    ''' </summary>
    Public Shared Function wandleDatInStrFuerJson(dt As Date) As String
        'fällt any 23.22.22 kann man so koommisch ausdrücken beim export

        Dim _MM As String

        Dim _mon As Int32 = dt.Month
        _MM = _mon.ToString
        If _MM.Length = 1 Then _MM = "0" & _MM

        Dim ds As String = dt.Day.ToString
        If ds.Length = 1 Then ds = "0" & ds
        Dim hr As String = dt.Hour.ToString
        If hr.Length = 1 Then hr = "0" & hr
        Dim mi As String = dt.Minute.ToString
        If mi.Length = 1 Then mi = "0" & mi
        Dim se As String = dt.Second.ToString
        If se.Length = 1 Then se = "0" & se

        Try
            wandleDatInStrFuerJson = dt.Year.ToString & "-" & _MM & "-" & ds & " " & hr & ":" & mi & ":" & se
        Catch ex As Exception
            jvErr(ex, True, "", , , gecnMbl)
            wandleDatInStrFuerJson = ""
        End Try

    End Function

    ''' <summary>
    ''' Selects the offer rows linked to angNr whose currency value equals webNr, and builds one
    ''' list per row of alternating key and value strings ("preis", value, "id", value, and so on)
    ''' for crtJsonString. No matching rows give the JSON of an empty list; an exception leaves the
    ''' result "".
    ''' </summary>
    Private Shared Function mblCrtJson(angNr As Int32, webNr As Int32, _gSql As Boolean, _dbCon As DatenbankVerbindung) As String
        Dim erg As String = ""
        Dim db As New DBDaten(_dbCon)
        Dim li As New List(Of List(Of String))

        Try

            Dim sql As String = "select * from relangebot inner join angebot on
                angebot.angebotid=relangebot.relangebotfwdid where relangebotrelid =" & angNr & "
                and angebot.waehrungs_kz_value = " & webNr


            db.HoleDaten(sql, True)
            Dim l As Int32 = db.Tabelle.Rows.Count
            Dim _sym As String = wwBase.euroSym
            ' _gSql selects the SQL variant of the euro symbol that is appended to the "preis"
            ' value.
            If _gSql = True Then _sym = wwBase.euroSymSql

            If l > 0 Then
                For i As Int32 = 0 To l - 1
                    Dim _il As New List(Of String)
                    _il.Add("preis")
                    _il.Add(My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & ".19" & _sym)
                    _il.Add("id")
                    _il.Add(db.Tabelle.Rows(i)(1562).ToString)
                    _il.Add("menge")
                    _il.Add(db.Tabelle.Rows(i)(1635).ToString)
                    _il.Add("gewicht")
                    _il.Add(db.Tabelle.Rows(i)(1652).ToString)
                    _il.Add("datum")
                    ' A DBNull in this column cannot convert to Date, so an empty value is
                    ' written for it.
                    _il.Add(If(IsDBNull(db.Tabelle.Rows(i)(1656)), "", wandleDatInStrFuerJson(db.Tabelle.Rows(i)(1656))))
                    li.Add(_il)
                Next
            End If


            erg = clsWeb.crtJsonString(li)

        Catch ex As Exception
            jvErr(ex, True, "", , , gecnMbl)
        End Try

        Return erg


    End Function

    ''' <summary>
    ''' Writes _json to "&lt;_lokalPath&gt;&lt;_uid&gt;_db.json", creates the folder first if it is
    ''' missing, sends the file with an HTTP PUT, then deletes the file and any folder created here.
    ''' Returns "OK" only when the PUT call did not throw, otherwise "".
    ''' </summary>
    Private Shared Function mblUploadJson(_url As String, _acc As String,
                               _pw As String, _uid As String, dk As String,
                               _json As String, _lokalPath As String, _gefBuName As String) As String

        Dim erg As String = ""

        Dim UrlFile As String

        Dim chkDirFor404 As String
        Dim chkAdded As Boolean = False

        Try
            ' _lokalPath is concatenated directly, so it must end with a path separator for the
            ' file to land inside that folder.
            Dim newdate As String = _lokalPath & _uid & "_db.json"
            UrlFile = newdate
            chkDirFor404 = _lokalPath

            ' chkAdded records that this call created the folder, so only such a folder is removed
            ' at the end and an existing one is left alone.
            If System.IO.Directory.Exists(chkDirFor404) = False Then
                chkAdded = True
                System.IO.Directory.CreateDirectory(chkDirFor404)
            End If

            Dim fi As FileStream = File.Open(UrlFile, FileMode.Create)
            ' UTF8Encoding(False) writes the JSON without a byte order mark.
            Dim sw As New StreamWriter(fi, New UTF8Encoding(False))
            sw.Write(_json)
            If sw IsNot Nothing Then sw.Close()
            If fi IsNot Nothing Then fi.Close()

            ' A failed PUT is swallowed here, so the temporary file is still deleted and the
            ' caller sees only the missing "OK".
            Try
                'sendFile
                clsWeb.httpWebRqPut(_url, _acc, dk, UrlFile, _uid, "multipart/form-data")
                erg = "OK"
            Catch ex As Exception
            End Try

            'sendFileEnds

            'lsFileAndDel
            System.IO.File.Delete(UrlFile)
            'lsFileAndDel ENDS

            If chkAdded = True Then System.IO.Directory.Delete(chkDirFor404)

        Catch ex As Exception
            jvErr(ex, True, "", , , gecnMbl)
        End Try

        Return erg

    End Function

    ''' <summary>
    ''' Returns "StubUpJson" when everything succeeded, "False - uploadJson" when the upload did not
    ''' return "OK", and "False - updateJson" when any step threw. When no cloud data or no customer
    ''' address is stored, the indexed reads below throw, which ends in "False - updateJson".
    ''' </summary>
    Public Shared Function updateJson2(_gSql As Boolean, _uid As String, _gefBuName As String, _mblLocalPath As String, _dbCon As DatenbankVerbindung) As String
        Dim erg As String = "StubUpJson"
        Dim zliC As New List(Of String)
        Dim zliD As New List(Of String)

        zliC = mblFillLiCloud(_dbCon)

        zliD = mblFillLiCust(_uid, _dbCon)

        Try

            ' zliD(0) is converted implicitly to Int32 as the offer number, and zliC(4) is the
            ' extra cloud value used as the currency filter.
            Dim _json As String = mblCrtJson(zliD(0), zliC(4), _gSql, _dbCon)

            ' The target name is the cloud URL followed by the second customer entry and ".json",
            ' passed to the upload as dk.
            Dim newdate As String = zliC(1) & zliD(1) & ".json"


            If Not mblUploadJson(zliC(2), zliC(3), zliC(1), _uid, newdate, _json, _mblLocalPath, _gefBuName).StartsWith("OK") Then
                erg = "False - uploadJson"
            End If


        Catch ex As Exception

            erg = "False - updateJson"

        End Try

        Return erg


    End Function


End Class

Public Class clsPics
    ''' <summary>
    ''' Keeps the aspect ratio: for a 800x600 image and new_width 400 the ratio is 1.333, so the
    ''' height is 400 / 1.333 = 300. The Double result is rounded when assigned to Integer.
    ''' </summary>
    Public Shared Function bmpScaleToWidth(img As Bitmap, new_width As Integer) As Bitmap
        'funktioniert
        Dim ratio As Double = CDbl(img.Width) / CDbl(img.Height)
        Dim new_height As Integer = new_width / ratio
        ' The Bitmap is created outside the Try, so a height rounded down to 0 raises its
        ' exception to the caller.
        Dim new_bm As New Bitmap(new_width, new_height)
        Try
            Using gr As Graphics = Graphics.FromImage(new_bm)
                gr.DrawImage(img, 0, 0, new_bm.Width, new_bm.Height)
            End Using
        Catch ex As Exception
            jvErr(ex, True, "", , , gecnMbl)
        End Try
        Return new_bm
    End Function

    ''' <summary>
    ''' Mirrors bmpScaleToWidth with height as the fixed side; after an exception the function
    ''' returns Nothing because no value is assigned.
    ''' </summary>
    Public Shared Function bmpScaleToHeight(img As Bitmap, new_height As Integer) As Bitmap
        'funktioniert
        Dim ratio As Double = CDbl(img.Height) / CDbl(img.Width)
        Dim new_width As Integer = new_height / ratio
        Dim new_bm As New Bitmap(new_width, new_height)
        Try
            Using gr As Graphics = Graphics.FromImage(new_bm)
                gr.DrawImage(img, 0, 0, new_bm.Width, new_bm.Height)
            End Using

            Return new_bm
        Catch ex As Exception
            jvErr(ex, True, , , , gecnMbl)
        End Try
    End Function

    ''' <summary>
    ''' Scales both sides by percent: 800x600 at 50 gives width 800 / 100 * 50 = 400 and height 400
    ''' * 0.75 = 300. On a drawing error the unscaled input image is returned.
    ''' </summary>
    Public Shared Function bmpScaleByPercent(img As Bitmap, percent As Double) As Bitmap
        Dim ratio As Double = CDbl(img.Height) / CDbl(img.Width)
        Dim new_width As Integer = img.Width / 100 * percent
        Dim new_height As Integer = new_width * ratio

        Dim new_bm As New Bitmap(new_width, new_height)
        Try

            Using gr As Graphics = Graphics.FromImage(new_bm)
                gr.DrawImage(img, 0, 0, new_bm.Width, new_bm.Height)
            End Using
            Return new_bm
        Catch ex As Exception
            jvErr(ex, True, "bmp", , , gecnMbl)
            Return img
        End Try

    End Function

    ''' <summary>
    ''' Saves the image into a memory stream with the given quality value and reads it back, so the
    ''' result carries the re-encoded data; Nothing is returned on failure.
    ''' </summary>
    Public Shared Function imgCompressJpg(ByVal Image As Image, Optional quality As Integer = 85) As Image
        'https://stackoverflow.com/questions/16194016/i-need-to-reduce-the-image-file-size-of-a-jpg-in-vb-net
        Dim _img As Image = Nothing
        Dim memoryStream As New MemoryStream()
        Try
            Dim jpgEncoder() As System.Drawing.Imaging.ImageCodecInfo = System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders()
            Dim myEncoder As System.Drawing.Imaging.Encoder = System.Drawing.Imaging.Encoder.Quality
            Dim myEncoderParameters As New System.Drawing.Imaging.EncoderParameters(1)
            Dim myEncoderParameter As New System.Drawing.Imaging.EncoderParameter(myEncoder, CLng(quality))
            myEncoderParameters.Param(0) = myEncoderParameter

            ' The encoder is taken by its index 1 in the installed encoder list, not looked up by
            ' format.
            Image.Save(memoryStream, jpgEncoder(1), myEncoderParameters)
            ' The memory stream is not disposed here because GDI+ needs the source stream to stay
            ' open for the image's lifetime.
            _img = System.Drawing.Image.FromStream(memoryStream)

        Catch ex As Exception
            jvErr(ex, True, "picErr", , , gecnMbl)
        End Try
        Return _img
    End Function

End Class

Public Class clsRegistry

    ''' <summary>
    ''' Opens the subkey read-only and returns the named value; a missing subkey or any exception
    ''' returns "", and erMsg only decides whether jvErr reports the exception.
    ''' </summary>
    Public Shared Function GetValue(RegRootPfad As Microsoft.Win32.RegistryHive, SchluesselPfad As String, Schluessel As String, Optional erMsg As Boolean = True) As Object

        Dim _regRootKey As Microsoft.Win32.RegistryKey =
            clsRegistry.getRegRootKey(RegRootPfad)

        With _regRootKey
            Try
                Dim RegUntersch As Microsoft.Win32.RegistryKey =
                    .OpenSubKey(SchluesselPfad, False)

                If Not RegUntersch Is Nothing Then
                    Dim RegWert As Microsoft.Win32.RegistryKey =
                        RegUntersch
                    Dim Ergebnis As Object =
                       RegWert.GetValue(Schluessel)
                    RegWert.Close()
                    GetValue = Ergebnis
                Else
                    _regRootKey.Close()
                    GetValue = ""
                End If
            Catch ex As Exception
                If erMsg = True Then
                    jvErr(ex, True, "Reg Pfad: " & SchluesselPfad & " - " & Schluessel, , , gecnMbl)
                    GetValue = ""
                    _regRootKey.Close()
                Else
                    GetValue = ""
                    _regRootKey.Close()
                End If

            End Try
        End With
    End Function

    ''' <summary>
    ''' Opens the subkey for writing; if it does not exist, OpenSubKey returns Nothing and the call
    ''' ends in the error handler, so no key is created here.
    ''' </summary>
    Public Shared Sub SetValue(RegRootPfad As Microsoft.Win32.RegistryHive, SchluesselPfad As String, Schluessel As String, Wert As Object)

        Dim _regRootKey As Microsoft.Win32.RegistryKey =
            clsRegistry.getRegRootKey(RegRootPfad)

        Try
            Dim RegWert As Microsoft.Win32.RegistryKey = _regRootKey.OpenSubKey(SchluesselPfad, True)
            RegWert.SetValue(Schluessel, Wert)
            RegWert.Close()
        Catch ex As Exception
            jvErr(ex, True, "Reg Pfad: " & SchluesselPfad & " - " & Schluessel, , , gecnMbl)
        End Try
    End Sub

    ''' <summary>
    ''' Creates keyName under CurrentUser ("CU") or LocalMachine ("LM", case-insensitive) when
    ''' missing and sets the value. Any other scope leaves regKey as Nothing, which throws at
    ''' SetValue and returns False.
    ''' </summary>
    Public Shared Function setKeyAndVal(keyName As String, subKey As String, Val As String, Optional regScope As String = "CU") As Boolean
        Dim regKey As Microsoft.Win32.RegistryKey = Nothing
        Try

            If UCase(regScope) = "CU" Then
                regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(keyName, True)
                If regKey Is Nothing Then
                    regKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(keyName)
                End If
            End If
            If UCase(regScope) = "LM" Then
                regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(keyName, True)
                If regKey Is Nothing Then
                    regKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(keyName)
                End If
            End If
            regKey.SetValue(subKey, Val)
            regKey.Close()
            Return True
        Catch ex As Exception
            jvErr(ex, True, , , , gecnMbl)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Takes characters 7-8 as day, 5-6 as month and 1-4 as year of a yyyyMMdd string and parses
    ''' them exactly as dd.MM.yyyy. An empty string, Nothing or a failed parse returns the default
    ''' Date value.
    ''' </summary>
    Public Shared Function pfcRegStringToDate(strDat As String) As Date
        'yyyyMMdd to dd.mm.yyyy

        Dim cultureEn As New System.Globalization.CultureInfo("en-EN")
        Try
            Dim myDate As Date
            ' The comparison with "" is also True for Nothing, so both exits return the default
            ' Date.
            If strDat = "" Then Exit Function
            If strDat = Nothing Then Exit Function
            myDate = Date.ParseExact(Mid(strDat, 7, 2) & "." & Mid(strDat, 5, 2) & "." & Mid(strDat, 1, 4), "dd.MM.yyyy", cultureEn)

            Return myDate

        Catch ex As Exception
            jvErr(ex, True, , , , gecnMbl)
        End Try

    End Function

    ''' <summary>
    ''' Builds year, month and day with no separator, each one-digit month or day prefixed with
    ''' cNull; this member is not Shared, so it needs an instance of clsRegistry.
    ''' </summary>
    Public Function pfcDateToRegString(dtDat As Date) As String
        'in Registry yyyyMMdd
        'in Cache: yyyyMMdd
        '(dd.mm.yyyy->yyyy-mm.dd)
        Try
            Dim _mon As String
            Dim _iMon As Int32 = dtDat.Month
            Dim _day As String
            _mon = _iMon.ToString
            If Len(_mon) = 1 Then
                _mon = cNull & _mon
            End If
            _day = dtDat.Day.ToString
            If Len(_day) = 1 Then
                _day = cNull & _day
            End If

            Return dtDat.Year & _mon & _day
        Catch ex As Exception
            jvErr(ex, True, , , , gecnMbl)
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Builds day.month.year with the same cNull padding; "HeuteWurdeNix" is returned when the
    ''' conversion throws.
    ''' </summary>
    Public Shared Function pfcDateToGerString(dtDat As Date) As String
        Dim _ret As String = "HeuteWurdeNix"
        Try
            Dim _day As String
            Dim _mon As String
            Dim _iMon As Int32 = dtDat.Month
            _mon = _iMon.ToString
            If Len(_mon) = 1 Then
                _mon = cNull & _mon
            End If
            _day = dtDat.Day.ToString
            If Len(_day) = 1 Then
                _day = cNull & _day
            End If
            _ret = _day & "." & _mon & "." & dtDat.Year
        Catch ex As Exception
            jvErr(ex, True, , , , gecnMbl)
            Return "HeuteWurdeNix"
        End Try
        Return _ret
    End Function

    ''' <summary>
    ''' Maps a hive to its static Registry root key; any hive not listed, such as Users itself,
    ''' falls through to Registry.Users.
    ''' </summary>
    Private Shared Function getRegRootKey(RegRootPfad As Microsoft.Win32.RegistryHive) As Microsoft.Win32.RegistryKey
        Dim _key As Microsoft.Win32.RegistryKey
        Select Case RegRootPfad
            Case Microsoft.Win32.RegistryHive.ClassesRoot
                _key = Microsoft.Win32.Registry.ClassesRoot
            Case Microsoft.Win32.RegistryHive.CurrentConfig
                _key = Microsoft.Win32.Registry.CurrentConfig
            Case Microsoft.Win32.RegistryHive.CurrentUser
                _key = Microsoft.Win32.Registry.CurrentUser
            Case Microsoft.Win32.RegistryHive.PerformanceData
                _key = Microsoft.Win32.Registry.PerformanceData
            Case Microsoft.Win32.RegistryHive.LocalMachine
                _key = Microsoft.Win32.Registry.LocalMachine
            Case Else
                _key = Microsoft.Win32.Registry.Users
        End Select
        Return _key
    End Function

End Class
