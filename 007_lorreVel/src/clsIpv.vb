' Opens entries in an external viewer driven through rwipview.dll, and looks up the display texts
' for link numbers in the database. RegelwerkAufruf maps a list number to a page and section,
' pfcRgwBuildLink turns them into a viewer link, startIpv finds the viewer executable and checks
' its version, and openRgwlink starts the viewer when needed and shows the topic or query.
' pfcGetDbl maps a number to its current one before both the text lookup and the link lookup. The
' gToGoVers setting, written by jvToGoVers, lets ipvCheckAuftr skip the version check.
Imports System.IO

Public Class clsIpv
    ''' <summary>
    ''' openRgwlink calls these entry points in this order: set the executable path, ask whether the
    ''' viewer is up, start it and poll until ready, then show a topic or query.
    ''' </summary>
    <System.Runtime.InteropServices.DllImportAttribute("rwipview.dll", EntryPoint:="SetExecFileIpView", SetLastError:=True)> _
    Public Shared Function SetExecFileIpView(ByVal ipExePath As String) As Integer
    End Function

    <System.Runtime.InteropServices.DllImportAttribute("rwipview.dll", EntryPoint:="ExecIpView", SetLastError:=True)> _
    Public Shared Function ExecIpView() As Integer
    End Function

    <System.Runtime.InteropServices.DllImportAttribute("rwipview.dll", EntryPoint:="ShowTopic", SetLastError:=True)> _
    Public Shared Function ShowTopic(ByVal ipTopic As String) As Integer
    End Function

    <System.Runtime.InteropServices.DllImportAttribute("rwipview.dll", EntryPoint:="GetThreadIdIpView", SetLastError:=True)> _
    Public Shared Function GetThreadIdIpView() As Integer
    End Function

    ''' <summary>
    ''' openRgwlink stores this Boolean in an Integer, so False arrives as 0 and True as -1.
    ''' </summary>
    <System.Runtime.InteropServices.DllImportAttribute("rwipview.dll", EntryPoint:="GetIpView", SetLastError:=True)> _
    Public Shared Function GetIpView() As Boolean
    End Function

    <System.Runtime.InteropServices.DllImportAttribute("rwipview.dll", EntryPoint:="IstIpViewBereit", SetLastError:=True)> _
    Public Shared Function IstIpViewBereit() As Boolean
    End Function

    <System.Runtime.InteropServices.DllImportAttribute("rwipview.dll", EntryPoint:="ShowQuery", SetLastError:=True)> _
    Public Shared Function ShowQuery(ByVal ipQuery As String) As Integer
    End Function


    ''' <summary>
    ''' Saving at once makes the choice survive a restart; ipvCheckAuftr reads it to bypass the
    ''' version comparison.
    ''' </summary>
    Public Shared Sub jvToGoVers(ByVal gToGoVers As Boolean)
        My.Settings.gToGoVers = gToGoVers
        My.Settings.Save()
    End Sub

    Public Shared Sub openRgwlink(ByVal rgwLink As String, ByVal ipPfad As String, ByVal query As Boolean)
        '18.06.2022 benutzt nicht ipExe sondern Pfad
        'rwipview.dll erwartet in nicht testlaufen Pfad, wenn \ am Ende fehlt ergibt sich Aufruf von C:\Rgw\Rw5bin\IpView.exe
        'solange aber bin verwendet wird, bleibt das wie es ist.

        Try
            ' The executable path is registered before any start or show call, so the DLL knows
            ' what to launch.
            Dim ret1 As Integer = SetExecFileIpView(ipPfad.Replace(ipex5b, "bin\"))

            Dim ret As Integer = GetIpView()
            ' Only when GetIpView reports False is the viewer started and waited for; otherwise
            ' the topic or query is sent at once.
            If ret = 0 Then
                Dim thrId As Integer = ExecIpView()

                ' A start result of 3 ends the call with a message naming the path; nothing is
                ' shown.
                If thrId = 3 Then
                    MsgBox(ipv1 & ipPfad & ipexNa, MsgBoxStyle.Information, mgfKtn19791)
                    Exit Sub
                End If

                Dim ind As Integer = 0
                ' The wait checks readiness up to 16 times with 15 one-second sleeps between them
                ' (ind runs 0 to 14, the check at ind 15 gives up with a message).
                Do Until thrId <> 0
                    ' DoEvents keeps the user interface responsive while polling.
                    Application.DoEvents()
                    thrId = IstIpViewBereit()
                    If thrId <> 0 Then Exit Do
                    If ind > 14 Then
                        MsgBox(ipv2, MsgBoxStyle.Information, mgfKtn19791)
                        Exit Sub
                    End If
                    ind = ind + 1
                    System.Threading.Thread.Sleep(1000)
                Loop
            End If

            ' The same link string is sent either as a query or as a topic, chosen by the caller.
            If query Then
                ret1 = ShowQuery(rgwLink)
            Else
                ret1 = ShowTopic(rgwLink)
            End If

        Catch ex As Exception

            ' Any exception is reported and no topic is shown.
            clsJvErr.jvErr(ex, True, mgfKtn19791)

        End Try

    End Sub


    Public Shared Sub startIpv(ByVal rgwLink As String, Optional query As Boolean = False)

        Dim jvDemo As Boolean = My.Settings.gCnstJvDmoVrs

        ' In the demo version the viewer is never opened.
        If jvDemo Then
            MsgBox(mgl19751) : Exit Sub
        End If

        chkAppAge(, True)


        Dim ipPfad As String = ""

        'Ermittlung des Pfades

        Try

            ' With a configured SQL server name the viewer path comes from the ini file; without
            ' one it comes from the registry.
            If SQLWerte.exCfgSqlInstServername.ToString <> "" Then
                ipPfad = clsIni.getIniVal(cSekNa, cKeyIpViewPfad, clsIni.getBraveRioIniPath & coIniDateiNa)

                If ipPfad <> "" Then
                    '03.03.2022
                    If Not (SQLWerte.locMacIsWwServer) Then 'bei Mac ist IpView nur lokaler Client

                        ' Everything in front of cIpRw4bin is replaced by the directory from
                        ' getBraveRioIniPath. Without that marker the path is cleared after a
                        ' message.
                        Dim ind As Integer = ipPfad.IndexOf(cIpRw4bin)
                        If ind = -1 Then
                            MsgBox(ipv3, MsgBoxStyle.Information, mgfKtn19791) : ipPfad = ""
                        Else
                            ' Example: for a stored path "D:\old\<marker>\IpView.exe" the part
                            ' from the marker on is kept and prefixed with the ini directory from
                            ' getBraveRioIniPath.
                            ipPfad = ipPfad.Substring(ind, ipPfad.Length - ind)
                            ipPfad = clsIni.getBraveRioIniPath & ipPfad
                        End If
                    End If
                End If


            Else
                'local
                ipPfad = getCurIpvExe()
            End If


            ' An empty path and a path to a missing file are treated alike: the user may search
            ' the CD drives instead.
            If ipPfad = "" Or Not (File.Exists(ipPfad)) Then
                ipPfad = ""
                If MsgBox(ipv11, MsgBoxStyle.OkCancel, mgfKtn19791) = MsgBoxResult.Ok Then
                    Dim mylist As New List(Of String)
                    Dim cdFound As Boolean = False
                    getDrivesByType(DriveType.CDRom, mylist)

                    For Each drCd As String In mylist

                        ' Only drives that report ready are tried; the first one holding the
                        ' executable wins and ends the loop.
                        If checkCdDriveStatus(drCd) Then
                            cdFound = True
                            ipPfad = drCd & ipexSca
                            If File.Exists(Trim(ipPfad)) Then
                                Exit For
                            Else
                                ipPfad = ""
                            End If
                        End If
                    Next

                    ' Different messages distinguish "a ready drive was found but held no
                    ' executable" from "no ready drive at all".
                    If ipPfad = "" Then
                        If cdFound Then
                            MsgBox(ipv12, MsgBoxStyle.OkOnly, mgfKtn19791)
                        Else
                            MsgBox(ipv13, MsgBoxStyle.OkOnly, mgfKtn19791)
                        End If
                    End If
                End If

            End If


            If ipPfad <> "" Then

                'test Version und IpView
                Dim check As Boolean = False


                ' The directory is everything before the last backslash, e.g. "C:\X\IpView.exe"
                ' gives "C:\X"; the version ini is read from there.
                Dim ipExePfad As String = ipPfad.Substring(0, ipPfad.LastIndexOf("\"))

                Dim vers As String = My.Application.Info.Version.Major.ToString
                Dim vinh As String = clsIni.getIniVal(cSekNa, cKeyIpVers, ipExePfad & cIpRw4ver)
                ' Without a version entry check stays False, so after the message the viewer is
                ' not opened.
                If vinh = "" Then
                    vinh = cCstenIpVolln
                    MsgBox("IpView.ini auf nicht gültige Version", MsgBoxStyle.Information)
                Else

                    ' vers and vinh are strings here and are converted to Integer for the call.
                    check = ipvCheckAuftr(vers, vinh, ipExePfad)

                End If

                If check Then
                    openRgwlink(rgwLink, ipPfad, query)
                End If
            End If
        Catch ex As Exception

            clsJvErr.jvErr(ex, True, ipPfad)

        End Try

    End Sub

    Private Shared Function ipvCheckAuftr(ByVal vers As Integer, ByVal vinh As Integer, ByVal ipExePfad As String) As Boolean

        ' The setting written by jvToGoVers accepts any viewer without comparing versions or
        ' asking.
        If My.Settings.gToGoVers Then
            ipvCheckAuftr = True
            Exit Function
        End If

        Dim check As Boolean = False
        ' The file name from the ini, from its 21st character on, is used only in the messages
        ' below.
        Dim fname As String = clsIni.getIniVal(cSekNa, cKeyFileNa, ipExePfad & cIpRw4ver).Substring(20)

        Try
            ' Equal majors of 16 also need equal minors; equal majors other than 16 pass; a
            ' different major needs the user's Yes.
            If vinh = vers Then

                If vinh = 16 Then
                    Dim jvMinorVers As String = My.Application.Info.Version.Minor.ToString

                    Dim mVinh As String = clsIni.getIniVal(cSekNa, cKeyMinorVers, ipExePfad & cIpRw4ver)

                    If jvMinorVers = mVinh Then
                        check = True

                    Else
                        ' While debugging, a mismatch only beeps and is accepted without asking.
                        If Debugger.IsAttached Then
                            Beep()
                            check = True
                        Else
                            If MsgBox(ipv4 & My.Application.Info.Version.Major & "." _
                                      & My.Application.Info.Version.Minor & ipv5 & vinh & "." & mVinh & ipv6 & fname & ipv7,
                               MsgBoxStyle.YesNo, ipv8) = MsgBoxResult.Yes Then
                                check = True
                            End If
                        End If
                    End If
                Else

                    'Versionen >= 17.*
                    check = True
                End If
            Else
                ' Same debugger shortcut as for a minor mismatch: beep and accept.
                If Debugger.IsAttached Then
                    Beep()
                    check = True
                Else
                    If MsgBox(ipv9 & My.Application.Info.Version.Major & ipv5 & vinh & ipv6 & fname & ipv10, MsgBoxStyle.YesNo, ipv3) = MsgBoxResult.Yes Then
                        check = True
                    End If
                End If
            End If
            ipvCheckAuftr = check
        Catch ex As Exception

            clsJvErr.jvErr(ex, True)
            ipvCheckAuftr = check

        End Try

        Return ipvCheckAuftr
    End Function

    Public Shared Function getCurIpvExe() As String
        Try
            Dim ipvPath As String = ""

            Dim intMaxVers As Integer = 0
            ' Each subkey name under this key is read as a version number; the highest one selects
            ' the key holding the viewer path.
            Using hlKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(cLhkRgaPth, False)
                Dim subkeys() As String = hlKey.GetSubKeyNames
                For Each subkey As String In subkeys
                    ' Example: subkeys "15", "17" and "16" give 17. A non-numeric name makes CInt
                    ' throw, and the Catch returns an empty string.
                    If CInt(subkey) > intMaxVers Then intMaxVers = CInt(subkey)

                Next
            End Using

            ' The path value is read from the key built from the base path and the highest
            ' version.
            Return clsRegistry.GetValue _
            (Microsoft.Win32.RegistryHive.LocalMachine, cLhkRgaPth & intMaxVers, cKeyIpViewPfad, True).ToString

        Catch ex As Exception
            ' An empty result makes startIpv offer the CD search.
            Return ""
        End Try
    End Function


    Public Shared Sub HoleRgwTextStatusTyp(ByVal DATVerb As DatenbankVerbindung, ByVal LinkNr As Integer,
                                           ByRef strText As String, ByRef istGelb As Boolean, ByRef istAlt As Boolean,
                                           Optional bHeftVorne As Boolean = False, Optional bKurz As Boolean = False)
        Try
            Dim DB As New DBDaten(DATVerb)
            Dim DB1 As New DBDaten(DATVerb)
            Dim strt1 As String = ""
            Dim strt2 As String = ""

            Dim dblNr As Integer

            '31.5.2022 bekommt neben lnkNr noch Seite als Inhalt
            dblNr = pfcGetDbl(DATVerb, LinkNr)
            ' All lookups below use the mapped number, not the one passed in.
            LinkNr = dblNr


            'Alt + neu immer ausgeben.
            strText = ""
            ' The out values are cleared first so a failed lookup leaves empty text and both flags
            ' False.
            istGelb = False
            istAlt = False

            ' The fallback runs only when the heft table has no row for the number; otherwise the
            ' heft text is the text.
            If Not (HoleTextAusHeft(DATVerb, LinkNr, strt1, strt2, istGelb, istAlt)) Then
                DB1.HoleDaten(cSqlAbr & LinkNr, 1, 0)
                If DB1.AnzahlZeilen > 0 Then
                    strText = DB1.Tabelle.Rows(0)(snText).ToString()
                    If DB1.Tabelle.Rows(0)(snKat).ToString = cKapgel Then istGelb = True

                    If Not (DB1.Tabelle.Rows(0)(snAlt) Is DBNull.Value) AndAlso CBool(DB1.Tabelle.Rows(0)(snAlt)) Then istAlt = True

                    If Not (istGelb) Then
                        ' HoleTextAusHeft clears and resets both flags, so for a non-yellow entry
                        ' the flags from this row are replaced by those of the linked heft row.
                        HoleTextAusHeft(DATVerb, DB1.Tabelle.Rows(0)(snLink), strt1, strt2, istGelb, istAlt)
                        If strt1 <> "" Then strText = strText & " - " & strt1
                        If System.Diagnostics.Debugger.IsAttached Then MsgBox(rgl19816)
                    End If
                End If

            Else
                strText = strt1
            End If

            ' Short form: a yellow text keeps its first 5 characters, or 7 when the sixth is ">",
            ' e.g. "ABCDE>FG" gives "ABCDE>F"; otherwise the heft text, or the display text when
            ' the heft text is empty.
            If bKurz Then
                If istGelb Then
                    If strText.Length > 5 Then
                        If strText.Substring(5, 1) = ">" Then
                            strText = strText.Substring(0, 7)
                        Else
                            strText = strText.Substring(0, 5)
                        End If
                    Else
                        strText = strText.Substring(0, 5)
                    End If
                Else
                    If strt1 = "" Then
                        strText = strt2
                    Else
                        strText = strt1
                    End If
                End If

            Else
                ' In the long form a non-yellow entry is shown as "heft / display", replacing the
                ' text built above; a yellow entry keeps it.
                If Not (istGelb) Then

                    If strt2.Length > 0 Then
                        strText = strt1 & " / " & strt2
                    Else
                        strText = strt1
                    End If
                End If
            End If

        Catch ex As Exception

            clsJvErr.jvErr(ex, True)

        End Try

    End Sub

    Public Shared Function pfcGetDbl(ByVal DATVerb As DatenbankVerbindung, ByVal rgwLink As Integer) As Integer
        Dim DBLink As New DBDaten(DATVerb)
        pfcGetDbl = rgwLink
        Try
            ' A matching row supplies the current number from snNewNr; without a row the number is
            ' returned unchanged.
            Dim check As Boolean = DBLink.HoleDaten(cSqlAa & rgwLink, 1, 0)
            If DBLink.Tabelle.Rows.Count > 0 Then
                rgwLink = Integer.Parse(DBLink.Tabelle.Rows(0)(snNewNr).ToString)

            End If
            ' Only reached without an error. On an exception the function returns the number
            ' that was passed in.
            pfcGetDbl = rgwLink
        Catch ex As Exception
            clsJvErr.jvErr(ex, True)

        End Try
    End Function

    'Wird nur bei ListRgw benötigt.

    Public Shared Function HoleTextAusHeft(ByVal DATVerb As DatenbankVerbindung, ByVal LinkNr As Integer,
                                    ByRef strHeft As String, ByRef strAnzeige As String,
                                    ByRef istGelb As Boolean, ByRef istAlt As Boolean) As Boolean

        Dim ret As Boolean = False
        Try
            Dim DB As New DBDaten(DATVerb)

            Dim DB1 As New DBDaten(DATVerb)

            'Aus Hefter - Sichteragent
            Dim check As Boolean = DB.HoleDaten(cSqlBse & LinkNr, 1, 0)

            ' All out values are cleared before the query so they are defined even when no row is
            ' found.
            strAnzeige = ""
            strHeft = ""
            istGelb = False
            istAlt = False
            If DB.AnzahlZeilen > 0 Then
                ret = True

                strAnzeige = DB.Tabelle.Rows(0)(snKapit).ToString
                strHeft = DB.Tabelle.Rows(0)(snHeft).ToString

                ' The heft text gets its sort prefix here, so callers see the prefixed form.
                strHeft = rgwTextNeueSystematik(strHeft)

                If Not (DB.Tabelle.Rows(0)(snKat) Is DBNull.Value) Then
                    If DB.Tabelle.Rows(0)(snKat).ToString = cKapgel Then istGelb = True
                End If
                If Not (DB.Tabelle.Rows(0)(snAlt) Is DBNull.Value) Then

                    ' The column value is converted to Boolean on assignment; a null leaves istAlt
                    ' False.
                    istAlt = DB.Tabelle.Rows(0)(snAlt)
                End If


            End If

        Catch ex As Exception

            ret = False

            clsJvErr.jvErr(ex, True)

        End Try

        Return ret
    End Function

    Public Shared Function rgwTextNeueSystematik(ByVal txt As String) As String
        'RGW 2.0 sortierte Hefter
        '17.03.2022 wird nur bei Hefterlisten aufgerufen
        Dim ret As String = txt
        Try

            ' One- or two-digit numbers get their own prefix; texts with one of three known
            ' beginnings and the separator as the fourth character get another.
            If txt.Length < 3 And IsNumeric(txt) Then
                ret = cNumFromd02 & txt
            Else
                ' And evaluates both sides, so a text shorter than four characters reaching here
                ' throws in Substring and the Catch returns it unchanged.
                If (txt.StartsWith(cAgAbKopf) And txt.Substring(3, 1) = cTrenAbschZu) Then
                    ret = cNumFromd1 & txt
                Else
                    If (txt.StartsWith(cAGfreigegeben) And txt.Substring(3, 1) = cTrenAbschZu) Then
                        ret = cNumFromd2 & txt
                    Else
                        If (txt.StartsWith(cAgAGironie) And txt.Substring(3, 1) = cTrenAbschZu) Then
                            ret = cNumFromd3 & txt

                        End If
                    End If
                End If
            End If
            rgwTextNeueSystematik = ret
        Catch ex As Exception
            ' On any error the text comes back without a prefix.
            rgwTextNeueSystematik = txt
        End Try
    End Function


    Public Shared Sub RegelwerkAufruf(ByVal DATVerb As DatenbankVerbindung, ByVal lstRgw As Integer)

        Try
            Dim linkHeft As String = ""

            Dim DB As New DBDaten(DATVerb)
            Dim linkAbschn As String = ""

            Dim rgwLink As String = ""
            Dim nr As Integer
            Dim bFehler As Boolean = False

            nr = lstRgw
            '20.10.2023
            nr = pfcGetDbl(DATVerb, nr)

            ' First tries the mapped number directly for its page; a hit means no section is used.
            DB.HoleDaten(cSqlBse & CStr(nr) & cSqlAend, 1, 0)

            If DB.AnzahlZeilen > 0 Then
                rgwLink = DB.Tabelle.Rows(0)(snpage).ToString
                linkAbschn = ""
            Else
                ' The fallback query uses the number as passed, not the mapped one, and follows
                ' its snDef entry to find the page.
                DB.HoleDaten(rgwSqlHeft & CStr(lstRgw) & cSqlAend, 1, 0)
                If DB.AnzahlZeilen > 0 Then
                    Dim defNr As Integer = DB.Tabelle.Rows(0)(snDef)

                    linkAbschn = DB.Tabelle.Rows(0)(snVonGs).ToString
                    DB.HoleDaten(cSqlBse & CStr(defNr) & cSqlAend, 1, 0)
                    If DB.AnzahlZeilen > 0 Then rgwLink = DB.Tabelle.Rows(0)(snpage).ToString
                Else
                    bFehler = True
                End If
                ' A fallback that finds a row but no page is also treated as not found.
                If rgwLink = "" Then bFehler = True

            End If
            If bFehler Then
                MsgBox(mglIV_Links, MsgBoxStyle.Information, mgfKtn19791)
            Else
                ' A link equal to cListe goes to the viewer as is; every other page is first
                ' turned into a full link.
                If rgwLink = cListe Then
                    startIpv(rgwLink)
                Else
                    linkHeft = pfcRgwBuildLink(DATVerb, rgwLink, linkAbschn)
                    If linkHeft.Length > 0 Then startIpv(linkHeft)
                End If
            End If

        Catch ex As Exception

            clsJvErr.jvErr(ex, True)

        End Try


    End Sub

    Public Shared Function pfcRgwBuildLink(ByVal DATVerb As DatenbankVerbindung, ByVal linkHeft As String,
                                       ByVal linkAbsch As String, Optional ByVal aLinkNr As String = "") As String
        Dim DB As New DBDaten(DATVerb)

        Dim linkVerw As String = ""
        ' An empty heft yields an empty link; an empty section defaults to cTrenAbschZu.
        If linkHeft <> "" Then
            If linkAbsch = "" Then linkAbsch = cTrenAbschZu
        Else
            Return linkVerw
        End If

        Try
            ' When a number is passed and its entry is marked old, the section is forced back to
            ' cTrenAbschZu.
            If aLinkNr <> "" Then
                Dim istAlt As Boolean
                Dim dbNeu As New DBDaten(DATVerb)

                dbNeu.HoleDaten(cSqlBse & aLinkNr, 1, 0)

                If dbNeu.Tabelle.Rows(0)(snAlt) Is DBNull.Value Then
                    istAlt = False
                Else
                    istAlt = dbNeu.Tabelle.Rows(0)(snAlt)
                End If
                If istAlt Then linkAbsch = cTrenAbschZu
            End If

            '5.3.2022 Foreign Data - ohne Autor und Metatitel
            If linkHeft.StartsWith(cAgURL) And linkHeft.Length > 5 Then
                linkAbsch = linkHeft.Substring(6)
                linkHeft = cAgURL
            End If
            If linkHeft.StartsWith(cAigUrl) And Len(linkHeft) > 9 Then
                linkAbsch = linkHeft.Substring(10)
                linkHeft = cAigUrl
            End If


            ' Single quotes are doubled so heft and section can be embedded in the SQL text.
            DB.HoleDaten(cSqlDaren & linkHeft.Replace("'", "''") & cSqlDArea & linkAbsch.Replace("'", "''") & cSqlkend, 1, 0)

            If DB.Tabelle.Rows.Count > 0 Then
                ' The link is three columns, each followed by cRgwpro.
                linkVerw = DB.Tabelle.Rows(0)(snIv).ToString & cRgwpro & DB.Tabelle.Rows(0)(snTitl).ToString _
                    & cRgwpro & DB.Tabelle.Rows(0)(snAgKc).ToString & cRgwpro

            Else
                ' Without a matching row the user is told which heft and section failed and cLeer
                ' is returned.
                MsgBox(cRgwhePar & linkHeft & cRgwhearPar & linkAbsch & ipexNa)
                linkVerw = cLeer
            End If
        Catch ex As Exception

            clsJvErr.jvErr(ex, True)

        End Try

        Return linkVerw

    End Function


End Class
