''' <summary>
''' Reads Braverio.ini from the parent of the startup folder into the shared SQLWerte fields, and
''' probes folder rights by really writing and deleting a test file. fuelleSqlWerteAusIni sets
''' iniPath, which chkUsrCanWriteWwDaten and chkUsrCanReadBgSeldarioWeg need, so it must run before
''' them. The check functions return a result string: a success constant, or an error prefix
''' followed by a path or exception text. gibRechteMeldung reads these prefixes. chkPathAdmits and
''' chkUsrCanWriteWwDaten share the same depth-limited probe loop built on HasWritePermission.
''' </summary>
Public Class clsBraverioIni

    ''' <summary>
    ''' sql-Werte aus braverio.ini holen
    ''' </summary>
    ''' <returns>false, wenn nicht alle Elemente ausgelesen werden konnten</returns>
    Public Shared Function fuelleSqlWerteAusIni() As Boolean
        ' Nothing gives False here. The function returns True even when Braverio.ini is missing, and
        ' False only after an exception.
        Dim blRet As Boolean = Nothing
        ' The outputs are reset first, so a missing file leaves iniExt and iniWrtbl False and
        ' iniPath empty.
        SQLWerte.iniExt = Nothing
        SQLWerte.iniWrtbl = Nothing
        SQLWerte.iniKD = ""
        SQLWerte.iniLcKey = ""
        SQLWerte.iniLcKeyKD = ""
        SQLWerte.iniLcKeyAmt = 0
        SQLWerte.iniLcKeyVer = ""
        SQLWerte.iniPath = ""

        Try
            Dim strBraverioPath As String = System.Windows.Forms.Application.StartupPath
            ' Keeps everything up to and including the last backslash, so Braverio.ini is looked up
            ' in the parent of the startup folder. Example: "C:\A\B" becomes "C:\A\".
            strBraverioPath = strBraverioPath.Substring(0, strBraverioPath.LastIndexOf("\") + 1)
            Dim fiBraverioIni As New System.IO.FileInfo(strBraverioPath + "Braverio.ini")
            If fiBraverioIni.Exists Then
                SQLWerte.iniExt = True
                SQLWerte.iniPath = strBraverioPath
                ' iniWrtbl becomes True only when the file is not read-only and a test file can be
                ' written in its folder.
                If Not fiBraverioIni.IsReadOnly Then
                    If HasWritePermission(strBraverioPath) Then
                        SQLWerte.iniWrtbl = True
                    End If
                End If
                ' Kundnumm and LicenseKey in section Einst are stored encrypted. An empty value
                ' stays empty instead of being decrypted.
                SQLWerte.iniKD = modShared.clsIni.getIniVal("Einst", "Kundnumm", fiBraverioIni.FullName)
                If Not SQLWerte.iniKD = "" Then
                    SQLWerte.iniKD = clsVerschl.TextEntschluesseln(SQLWerte.iniKD)
                End If
                SQLWerte.iniLcKeyCrp = modShared.clsIni.getIniVal("Einst", "LicenseKey", fiBraverioIni.FullName)
                If Not SQLWerte.iniLcKeyCrp = "" Then
                    SQLWerte.iniLcKeyCrp = clsVerschl.TextEntschluesseln(SQLWerte.iniLcKeyCrp)
                    ' A decryption result containing gcstrFehler counts as failed, and the key is
                    ' treated as absent.
                    If SQLWerte.iniLcKeyCrp.Contains(gcstrFehler) Then
                        SQLWerte.iniLcKeyCrp = ""
                    Else
                        If Not SQLWerte.iniLcKeyCrp = "" Then
                            SQLWerte.iniLcKey = clsLicenseNew.DeCode(SQLWerte.iniLcKeyCrp)
                        End If
                        ' The decoded key is cut by position: characters 0-2 are the amount, 3-8
                        ' the KD part and 10-11 the version; character 9 is not read. Example:
                        ' "007123456x42" gives 7, "123456" and "42". A key shorter than 12
                        ' characters, or one with a non-numeric start, throws, and the catch
                        ' branch then clears the values and the function returns False.
                        SQLWerte.iniLcKeyAmt = CShort(SQLWerte.iniLcKey.Substring(0, 3))
                        SQLWerte.iniLcKeyKD = SQLWerte.iniLcKey.Substring(3, 6)
                        SQLWerte.iniLcKeyVer = SQLWerte.iniLcKey.Substring(10, 2)
                    End If
                End If
            End If
            blRet = True

        Catch ex As Exception
            ' Only some fields are cleared here. iniKD, iniLcKeyCrp and iniPath keep what was read
            ' before the exception, and blRet stays False.
            SQLWerte.iniExt = False
            SQLWerte.iniWrtbl = False
            SQLWerte.iniLcKey = ""
            SQLWerte.iniLcKeyKD = ""
            SQLWerte.iniLcKeyAmt = 0
            SQLWerte.iniLcKeyVer = ""
            clsJvErr.jvErr(ex, True, "", "", False)
        End Try
        Return blRet
    End Function
    ''' <summary>
    ''' Tests write access to a folder by creating, writing and deleting TstWrtPerms.txt in it. It
    ''' returns True only if opening and writing succeed, and any exception gives False rather than
    ''' an error.
    ''' </summary>
    Private Shared Function HasWritePermission(strPt As String) As Boolean
        Dim blRet As Boolean
        If Not strPt.EndsWith("\") Then strPt = strPt & "\"
        Dim strFile As String = strPt & "TstWrtPerms.txt"
        Dim sw As System.IO.StreamWriter = Nothing
        Dim fls As System.IO.FileStream = Nothing
        ' If deleting a leftover probe file fails, the exception lands in the catch and the folder
        ' counts as not writable.
        Try
            'File noch vorhanden?
            If System.IO.File.Exists(strFile) Then
                'Ja -> loeschen versuchen
                System.IO.File.Delete(strFile)
            End If
            'Neue Datei oeffnen zum Anhaengen
            fls = System.IO.File.Open(strFile, System.IO.FileMode.Append, System.IO.FileAccess.Write)
            sw = New System.IO.StreamWriter(fls, System.Text.Encoding.Default)
            sw.WriteLine("Pfad: " & strPt & ", Datum: " & CStr(Date.Now))
            sw.WriteLine("")
            blRet = True
        Catch ex As Exception
            blRet = False
        Finally
            'Schreibobjekt und Datei schliessen, keine Exception ausgeben!
            If Not sw Is Nothing Then sw.Close()
            ' The writer is closed first, above, so its buffered text is flushed while the stream
            ' is still open.
            If Not fls Is Nothing Then fls.Close()
            'Existiert die Datei noch?
            If System.IO.File.Exists(strFile) Then
                'Ja -> loeschen versuchen
                Try
                    System.IO.File.Delete(strFile)
                Catch ex As Exception
                    ' A failed cleanup does not change the result; the user is only shown the name
                    ' of the leftover file.
                    MsgBox(strFile & verstecko & vbLf & "Löschung erfolgreich?", MsgBoxStyle.Information, sktitle)
                End Try
            End If
        End Try
        Return blRet
    End Function
    ''' <summary>
    ''' Schreibrechte im Pfad rootPath und allen Unterverzeichnissen (bis zur Tiefe iChkDepth) prüfen
    ''' </summary>
    ''' <param name="rootPath">zu prüfender Pfad</param>
    ''' <param name="iChkDepth">Gesamttiefe nach rootPath</param>
    ''' <returns>Ergebnis als String (Erfolgskennung, sonst Fehler)</returns>
    Public Shared Function chkPathAdmits(rootPath As String,
                                         iChkDepth As Integer) As String
        ' The result stays gsChckd unless a check fails. A failed listing gives csCHKERX plus the
        ' message, a missing rootPath gives csCHKERX plus rootPath and tief, and the first folder
        ' that fails the write probe gives csCHKERP plus its path.
        Dim strRet As String = gsChckd
        Dim startedAt As DateTime = DateTime.Now

        Try

            If IO.Directory.Exists(rootPath) Then
                Dim cnt As Integer
                Dim iZ4 As Integer
                Dim liPfade() As String
                Try
                    ' Lists subfolders at every depth in one call. An access error anywhere in the
                    ' tree fails the whole listing, so no folder is probed.
                    liPfade = IO.Directory.GetDirectories(rootPath, gsQSearch, System.IO.SearchOption.AllDirectories)
                    cnt = liPfade.Count
                Catch ex As Exception
                    strRet = csCHKERX & ex.Message
                End Try

                If strRet = gsChckd AndAlso cnt > 0 Then
                    ' If rootPath has no subfolders, nothing is probed and the result stays
                    ' gsChckd.
                    Dim first As Integer
                    If Diagnostics.Debugger.IsAttached Then
                        first = liPfade(0).IndexOf(gsComDev)
                    Else
                        first = liPfade(0).IndexOf(gsComStd)
                    End If
                    Dim dslSrce As Integer = System.Text.RegularExpressions.Regex.Matches(rootPath, csDelim1).Count
                    For Each strPf As String In liPfade
                        ' Only folders with fewer than dslSrce + iChkDepth matches of csDelim1 are
                        ' probed. Example: a root with 3 matches and iChkDepth 4 probes folders
                        ' with up to 6 matches and skips those with 7 or more.
                        If System.Text.RegularExpressions.Regex.Matches(strPf, csDelim1).Count < dslSrce + iChkDepth Then
                            If HasWritePermission(strPf) Then
                                Continue For
                            Else
                                strRet = csCHKERP & strPf
                                Exit For
                            End If
                        End If
                        ' This line is reached only for folders beyond the depth limit, because
                        ' probed folders leave through Continue For or Exit For. iZ4 therefore
                        ' counts skipped folders for the debugger message.
                        iZ4 += 1
                    Next
                End If

                Dim finishedAt As DateTime = DateTime.Now
                If Debugger.IsAttached Then
                    MsgBox(zz & CStr(cnt) & spc & zwei & spc & CStr(iZ4))
                End If

            Else
                strRet = csCHKERX & rootPath & tief
            End If
        Catch ex As Exception
            ' strRet keeps the value it had when the exception occurred.
            MsgBox(ex.Message, MsgBoxStyle.Information, sktitle)
            clsJvErr.jvErr(ex, True, "", "", True)
        End Try

        Return strRet
    End Function
    ''' <summary>
    ''' Wie chkPathAdmits, aber nur für WwDaten
    ''' </summary>
    ''' <param name="iChkDepth">Existierende Tiefe ab WwDaten</param>
    ''' <returns>Ergebnis als String (Erfolgskennung, sonst Fehler)</returns>
    Public Shared Function chkUsrCanWriteWwDaten(iChkDepth As Integer) As String
        ' Uses the same probe as chkPathAdmits, rooted at iniPath plus gsComDev under a debugger,
        ' otherwise iniPath plus gsComStd. Results: csWRTOK on success; csCHKOKX when iniPath is
        ' empty; csCHKERX plus folder and tief when the folder is missing; csCHKERP plus the
        ' message when the listing fails; csCHUSNO plus the first unwritable folder.
        Dim strRet As String = csWRTOK

        Try
            If Not SQLWerte.iniPath = "" Then
                Dim strChkDir As String = ""
                If Diagnostics.Debugger.IsAttached Then
                    strChkDir = SQLWerte.iniPath & gsComDev
                Else
                    strChkDir = SQLWerte.iniPath & gsComStd
                End If
                If IO.Directory.Exists(strChkDir) Then
                    Dim cnt As Integer
                    Dim startedAt1 As DateTime = DateTime.Now
                    Dim liPfade() As String
                    Try
                        liPfade = IO.Directory.GetDirectories(strChkDir, gsQSearch, System.IO.SearchOption.AllDirectories)
                        cnt = liPfade.Count
                    Catch ex As Exception
                        strRet = csCHKERP & ex.Message
                    End Try

                    If strRet = csWRTOK AndAlso cnt > 0 Then
                        Dim first As Integer
                        If Diagnostics.Debugger.IsAttached Then
                            first = liPfade(0).IndexOf(gsComDev)
                        Else
                            first = liPfade(0).IndexOf(gsComStd)
                        End If
                        Dim dslSrce As Integer = System.Text.RegularExpressions.Regex.Matches(strChkDir, csDelim1).Count
                        Dim iZ4 As Integer
                        For Each strPf As String In liPfade
                            ' holeSqlWerte passes 4, so folders with up to three more csDelim1
                            ' matches than strChkDir are probed.
                            If System.Text.RegularExpressions.Regex.Matches(strPf, csDelim1).Count < dslSrce + iChkDepth Then
                                If HasWritePermission(strPf) Then
                                    Continue For
                                Else
                                    strRet = csCHUSNO & strPf
                                    Exit For
                                End If
                            End If
                            iZ4 += 1
                        Next
                    End If

                    Dim finishedAt As DateTime = DateTime.Now
                Else
                    strRet = csCHKERX & strChkDir & tief
                End If
            Else
                strRet = csCHKOKX
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, sktitle)
            clsJvErr.jvErr(ex, True, "", "", True)
        End Try

        Return strRet
    End Function
    Public Shared Function chkUsrCanReadBgSeldarioWeg() As String
        ' Checks that a fixed set of folders exists and can be listed recursively, without writing
        ' anything. With an empty iniPath the base path stays empty, Directory.Exists fails and
        ' the result is csCHKERX plus tief.
        Dim strRet As String = gsChckd
        Dim startedAt As DateTime = DateTime.Now

        Try
            Dim strMntLct As String = ""
            If Not SQLWerte.iniPath = "" Then
                If Diagnostics.Debugger.IsAttached Then
                    strMntLct = SQLWerte.iniPath & gsComLct
                Else
                    strMntLct = SQLWerte.iniPath & gsComDef
                End If
            End If
            If IO.Directory.Exists(strMntLct) Then
                Dim strSubPth As String
                ' liPths1 holds four folders directly under the base path. liPths2 holds eight
                ' folders under the base path plus gsOrtsmCtl.
                Dim liPths2, liPths1 As New List(Of String)
                liPths1.Add(gsBaugCtl)
                liPths1.Add(gsOrtsmCtl)
                liPths1.Add(gsSanoCtl)
                liPths1.Add(gsSanoSwCtl)

                liPths2.Add(gsCadAisVr)
                liPths2.Add(gsCadAisCf)
                liPths2.Add(gsCadProjs)
                liPths2.Add(gsBkoDft)
                liPths2.Add(gsBlnPmf)
                liPths2.Add(gsAddDau)
                liPths2.Add(gsBaugBdp)

                liPths2.Add(gsCadLib)
                For Each stPath2 As String In liPths1
                    strSubPth = strMntLct & stPath2
                    If Not IO.Directory.Exists(strSubPth) Then
                        ' Failures do not stop the loops, so a later failure overwrites an earlier
                        ' one and the last failing folder is reported. gsChckd remains only if
                        ' every folder passed.
                        strRet = csCHKERX & strSubPth & tief
                    Else
                        Try
                            ' The listing itself is thrown away. It serves only to raise an
                            ' exception when some folder in the tree cannot be read.
                            IO.Directory.GetDirectories(strSubPth, gsQSearch, System.IO.SearchOption.AllDirectories)
                        Catch ex As Exception
                            strRet = csCHKERP & ex.Message
                        End Try
                    End If
                Next
                For Each stPath2 As String In liPths2
                    strSubPth = strMntLct & gsOrtsmCtl & stPath2
                    If Not (SQLWerte.iniPath = "" And stPath2 = gsBaugBdp) Then
                        If Not IO.Directory.Exists(strSubPth) Then
                            strRet = csCHKERX & strSubPth & tief
                        Else
                            Try
                                IO.Directory.GetDirectories(strSubPth, gsQSearch, System.IO.SearchOption.AllDirectories)
                            Catch ex As Exception
                                strRet = csCHKERP & ex.Message
                            End Try
                        End If
                    End If
                Next
                Dim finishedAt As DateTime = DateTime.Now
            Else
                strRet = csCHKERX & strMntLct & tief
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, sktitle)
            clsJvErr.jvErr(ex, True, "", "", True)
        End Try
        Return strRet
    End Function
End Class
