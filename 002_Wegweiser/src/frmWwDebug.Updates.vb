' Hosts maintenance tools behind the debug form's toolbar and action buttons. The tools resolve
' the host behind mapped network drives and typed paths, grade the executable's age from its PE
' linker timestamp, and sync a version/date row in the DatSeldario table with the running
' assembly's version. Others compare a checklist file with a directory's contents, split a
' semicolon list, run a fixed batch of SQL commands and emit a small dynamic assembly. The tools
' share no state apart from the secondary database connection, the global show-age flag and the
' resource string table, so each click runs on its own.
Imports System.IO
Imports System.Reflection
Imports System.Reflection.Emit
Imports System.Threading

Partial Public Class frmWwDebug
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the application's startup path cut at the first string 22235 found from index 3,
    ''' with a leading string 23079 removed and upper-cased. That value is set only inside the loop,
    ''' so the result is empty when no network drive exists. Along the way, each network drive's
    ''' remote name is shown and its host is worked out.
    ''' </summary>
    Public Shared Function getUncPth() As String
        Dim rString As String = ""

        ' Any exception, such as a short remote name or a host name without string 22237, ends the
        ' whole scan silently and returns whatever rString held at that moment.
        Try

            Dim allDrives As DriveInfo() = DriveInfo.GetDrives()
            For Each d In allDrives
                If d.DriveType = DriveType.Network Then
                    Dim remoteFolder As New System.Text.StringBuilder(255)
                    Dim pcname As String = ""
                    ' The drive name with string 22235 removed is passed as the local device name
                    ' to WNetGetConnection.
                    Dim sDrv As String = d.Name.Replace(ResourceStrings.LookupString(22235), "")

                    ' The Windows call fills remoteFolder up to its 255-character capacity; its
                    ' return code is not checked, so a failed call leaves the buffer empty and the
                    ' next Substring throws.
                    Dim rValue = lorreVel.clsLic.clsGetUncPath.WNetGetConnection(sDrv, remoteFolder, remoteFolder.Capacity)
                    MessageBox.Show(d.Name & ResourceStrings.LookupString(497038) & remoteFolder.ToString())


                    ' Characters 2 to 7 of the remote name decide whether the host is numeric and
                    ' needs a DNS lookup; a remote name shorter than 8 characters throws here.
                    If IsNumeric(remoteFolder.ToString().Substring(2, 6)) Then
                        ' Takes the text from index 2 up to the next string 22235 found from index
                        ' 3; if that separator sits at index 9, Substring(2, 7) yields characters
                        ' 2 through 8.
                        pcname = remoteFolder.ToString().Substring(2, remoteFolder.ToString().IndexOf(ResourceStrings.LookupString(22235), 3) - 2)
                        Dim ipEntery As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(pcname)
                        ' Keeps the resolved host name only up to its first string 22237; a name
                        ' without it makes IndexOf return -1 and Substring throw.
                        pcname = ipEntery.HostName.Substring(0, (ipEntery.HostName.IndexOf(ResourceStrings.LookupString(22237))))
                    Else
                        pcname = remoteFolder.ToString().Substring(2, remoteFolder.ToString().IndexOf(ResourceStrings.LookupString(22235), 3) - 2)
                    End If

                    ' Searching from index 3 skips the first characters of the startup path; if no
                    ' further string 22235 exists, Substring(0, -1) throws and ends the scan.
                    Dim module2 As String = Windows.Forms.Application.StartupPath.Substring(0, Windows.Forms.Application.StartupPath.IndexOf(ResourceStrings.LookupString(22235), 3))

                    If module2.StartsWith(ResourceStrings.LookupString(23079)) Then
                        module2 = module2.Substring(2)
                    End If

                    ' Overwritten for every network drive, but the value comes from the startup
                    ' path alone, so each pass stores the same text.
                    rString = module2.ToUpper

                End If

            Next
        Catch ex As Exception

        End Try

        Return rString
    End Function


    Private Sub HandleUpdateDatSeldarioClick(sender As Object, e As EventArgs) Handles ToolbarButton2.Click
        updDatSeldarioToAssNr()
    End Sub


    ''' <summary>
    ''' Reads the linker timestamp from the PE header of the executable named after the product in
    ''' the application directory and converts it to local time.
    ''' </summary>
    Public Function getAppTimeStamp() As Date

        Try
            Const PeHeaderOffset As Int32 = 60
            Const LinkerTimestampOffset As Int32 = 8

            ' Only the first 2048 bytes are read, so the PE header must start early enough that
            ' its timestamp lies inside this buffer.
            Dim b(2047) As Byte
            Dim s As Stream = Nothing
            Try
                s = New FileStream(My.Application.Info.DirectoryPath & "\" & My.Application.Info.ProductName & ".exe", FileMode.Open, FileAccess.Read)
                s.Read(b, 0, 2048)
            Finally
                If Not (s Is Nothing) Then
                    s.Close()
                End If
            End Try

            ' Offset 60 of the DOS header holds the file offset of the PE signature.
            Dim i = BitConverter.ToInt32(b, PeHeaderOffset)
            ' Offset 8 from the signature skips the 4-byte signature and the first 4 bytes of the
            ' COFF header to reach the 32-bit seconds count; if i + 12 exceeds 2048, ToInt32
            ' throws and the error is logged.
            Dim secondsSince1970 = BitConverter.ToInt32(b, i + LinkerTimestampOffset)
            Dim dt = New DateTime(1970, 1, 1, 0, 0, 0)
            dt = dt.AddSeconds(secondsSince1970)
            ' Only the whole-hour part of the UTC offset is added, so a +05:30 zone adds 5 hours
            ' and a -03:30 zone subtracts 3.
            dt = dt.AddHours(TimeZone.CurrentTimeZone.GetUtcOffset(dt).Hours)
            Return dt
        Catch ex As Exception
            ' After logging, the function ends without Return, so the caller receives the default
            ' Date value.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Function

    ''' <summary>
    ''' Maps the executable's age in months to 0 (up to 15), 1 (16 to 23) or 2 (24 or more); a
    ''' timestamp in the future gives a negative count and so 0.
    ''' </summary>
    Private Function GetAppAgeCategory() As Integer

        Dim ExeTimeStamp As Date = getAppTimeStamp()

        Try
            Dim showmsg As Boolean = False
            ' DateDiff with Month counts calendar-month boundaries crossed, not whole months
            ' elapsed. A default Date from a failed timestamp read gives a very large count and so
            ' category 2.
            Dim diffmo As Integer = CInt(DateDiff(DateInterval.Month, ExeTimeStamp, Today))

            Select Case diffmo
                Case Is <= 15

                    GetAppAgeCategory = 0
                    'kein Fehler 

                Case Is > 15

                    If diffmo < 24 Then

                        GetAppAgeCategory = 1
                        'Erinnerung

                    Else

                        GetAppAgeCategory = 2
                        'Warnung 

                    End If

            End Select

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try


    End Function

    ''' <summary>
    ''' Shows the age reminder or warning for the category from GetAppAgeCategory; category 0 shows
    ''' nothing.
    ''' </summary>
    Private Sub ShowAppAgeMessage(Optional ByVal msg As String = "", Optional ByVal ForceMsg As Boolean = False)

        Dim showmsg As Integer = GetAppAgeCategory()

        Dim def As String = ResourceStrings.LookupString(497151)
        Dim msgShown As Boolean = False

        Try
            Select Case showmsg
                Case 1

                    ' The reminder appears only while the global flag is set; answering No clears
                    ' it, so later calls with category 1 stay silent until something sets the flag
                    ' again.
                    If lorreVel.modShared.gUsrBoolShowAppAge Then
                        If MsgBox(def & ResourceStrings.LookupString(497117), MsgBoxStyle.YesNo, ResourceStrings.LookupString(29299)) = MsgBoxResult.No Then
                            lorreVel.modShared.gUsrBoolShowAppAge = False
                        End If
                    End If

                Case 2

                    ' The warning ignores the flag and appears on every call in category 2.
                    MsgBox(def, MsgBoxStyle.OkOnly, ResourceStrings.LookupString(29299))

            End Select

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Private Sub HandleAppAgeClick(sender As Object, e As EventArgs) Handles ActionButton2.Click
        ShowAppAgeMessage()
    End Sub

    ''' <summary>
    ''' Writes the running assembly's shortened version and today's date into the first row of the
    ''' table read by HoleDaten, after user confirmation. Returns True only when that save happened;
    ''' any exception is swallowed and leaves False.
    ''' </summary>
    Public Function updDatSeldarioToAssNr() As Boolean

        updDatSeldarioToAssNr = False

        Try


            Dim ass = System.Reflection.Assembly.GetExecutingAssembly
            Dim name As System.Reflection.AssemblyName = ass.GetName()
            Dim ver As Version = name.Version

            ' The table access goes through the secondary connection, the same one the SQL batch
            ' handler uses.
            Dim dt1a As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)


            Dim OldVersion As String = ""
            Dim OldDate As String = ""

            Dim ErrInt As Integer = 0

            With dt1a
                .HoleDaten(ResourceStrings.LookupString(22178), True, False)

                ' Only row 0 is examined and changed; any further rows are ignored.
                If .Tabelle.Rows.Count > 0 Then

                    ' Compares the stored version with the assembly version text cut before its
                    ' last string 22237.
                    If .Tabelle.Rows(0).Item(ResourceStrings.LookupString(21859)).ToString = ver.ToString.Substring(0, ver.ToString.LastIndexOf(ResourceStrings.LookupString(22237))) Then
                        ' Both sides are text from pfcDateToGerString, so the date check is a
                        ' string comparison of the same formatting.
                        If .Tabelle.Rows(0).Item(ResourceStrings.LookupString(496959)).ToString = lorreVel.clsRegistry.pfcDateToGerString(Today) Then
                            'Gibt nix zu tun
                            ErrInt = 2
                        End If

                    Else
                        ErrInt = 1
                        'Versionsnr stimmt nicht überein. Ist Ok
                    End If

                    ' ErrInt 0 means the version matches but the date differs; only then are the
                    ' old values kept for the message and the new ones staged in the row.
                    If ErrInt = 0 Then

                        OldVersion = .Tabelle.Rows(0).Item(ResourceStrings.LookupString(21859)).ToString
                        OldDate = .Tabelle.Rows(0).Item(ResourceStrings.LookupString(496959)).ToString

                        .Tabelle.Rows(0).Item(ResourceStrings.LookupString(21859)) = ver.ToString.Substring(0, ver.ToString.LastIndexOf(ResourceStrings.LookupString(22237)))
                        .Tabelle.Rows(0).Item(ResourceStrings.LookupString(496959)) = lorreVel.clsRegistry.pfcDateToGerString(Today)

                    End If

                Else
                    'kein Eintrag in Tabelle DatSeldario
                    ErrInt = 3
                End If

            End With

            ' ErrInt 1 (version differs) and 2 (already current) share one message and change
            ' nothing; 3 means the table has no row.
            If ErrInt > 0 And ErrInt < 3 Then
                MsgBox(ResourceStrings.LookupString(496929), , Nothing)
            ElseIf ErrInt > 2 Then
                MsgBox(ResourceStrings.LookupString(496926), , Nothing)
            Else
                ' The confirmation shows old and new version and date; Cancel leaves the staged
                ' row changes unsaved and the result False.
                If MsgBox(ResourceStrings.LookupString(496907) + OldVersion + ResourceStrings.LookupString(24372) + ver.ToString.Substring(0, ver.ToString.LastIndexOf(ResourceStrings.LookupString(22237))) +
                       ResourceStrings.LookupString(497022) + OldDate + ResourceStrings.LookupString(24372) + lorreVel.clsRegistry.pfcDateToGerString(Today) + ResourceStrings.LookupString(496981), MsgBoxStyle.OkCancel, ResourceStrings.LookupString(496987)) = MsgBoxResult.Ok Then

                    ' The save happens before the result is set, so an exception here skips the
                    ' success message and returns False.
                    dt1a.Speichern("", Nothing)
                    updDatSeldarioToAssNr = True
                    MsgBox(ResourceStrings.LookupString(498360), , Nothing)
                End If
            End If

        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Builds a dynamic assembly with one type whose static method prints a fixed line, makes that
    ''' method the entry point and saves the assembly to fileName.
    ''' </summary>
    Public Shared Sub MakeAssembly(ByVal myAssemblyName As AssemblyName, ByVal fileName As String)
        ' RunAndSave lets the assembly be both run in the current domain and written to disk.
        Dim a As AssemblyBuilder = Thread.GetDomain().DefineDynamicAssembly(myAssemblyName, AssemblyBuilderAccess.RunAndSave)
        Dim m As ModuleBuilder = a.DefineDynamicModule(ResourceStrings.LookupString(498330), fileName)
        Dim t As TypeBuilder = m.DefineType(ResourceStrings.LookupString(498305))
        ' The method is static, takes no parameters and declares Object as its return type.
        Dim meth As MethodBuilder = t.DefineMethod(ResourceStrings.LookupString(498314), MethodAttributes.Static Or MethodAttributes.FamANDAssem Or MethodAttributes.Family Or MethodAttributes.HideBySig, GetType(Object), Nothing)
        Dim il As ILGenerator = meth.GetILGenerator()
        ' EmitWriteLine emits IL that writes the given text to the console.
        il.EmitWriteLine(ResourceStrings.LookupString(498421))
        il.Emit(OpCodes.Ret)
        ' The type is completed before the entry point is set and the assembly saved.
        t.CreateType()
        a.SetEntryPoint(meth)
        ' The module was defined with the same fileName, so the single module is written to that
        ' file.
        a.Save(fileName)
    End Sub

    Private Sub HandleChecklistClick(sender As Object, e As EventArgs) Handles ToolbarButton3.Click
        pfcChecklistenDurchgehen()
    End Sub

    ''' <summary>
    ''' Reads a checklist file under a fixed base path, lists missing and unlisted files via
    ''' Debug.Print and prints a text entry for each checklist item. The returned string is the
    ''' fixed lookup 603 and never changes.
    ''' </summary>
    Public Function pfcChecklistenDurchgehen() As String

        Dim rString As String = ResourceStrings.LookupString(603)
        Dim Pfad As String = ResourceStrings.LookupString(498424)

        Dim str As String = Pfad & ResourceStrings.LookupString(498368)

        Dim objReader As StreamReader = Nothing
        Dim objFileStream As FileStream = Nothing
        Dim objFileData As String

        ' Opening happens before the Try, so a missing or locked file raises the exception to the
        ' caller and nothing is closed.
        objFileStream = File.Open(str.ToString, FileMode.Open, FileAccess.Read)

        ' Encoding.Default is the system's ANSI code page on .NET Framework.
        objReader = New StreamReader(objFileStream, System.Text.Encoding.Default)
        objFileData = objReader.ReadToEnd

        ' Each element has the form first part, string 10201, second part, as built by
        ' prepChecklist. On a parse error, prepChecklist returns Nothing and the first use below
        ' throws into the empty Catch.
        Dim strArr As String() = prepChecklist(objFileData)

        Dim j As Integer

        Dim Ausgabe As String = ""
        Dim str1 As String = ""
        Dim msg As String = ""

        Try

            Try

                ' prepChecklist ends every entry with a separator, so the split leaves one empty
                ' last element; with 3 entries, Count is 4 and the loop covers 0 to 2.
                Dim lastElem As Integer = strArr.Count - 2
                For j = 0 To lastElem

                    ' The name checked on disk is the part before the first string 10201, which
                    ' prepChecklist fills with its extracted comment text.
                    Dim fstr As String = Pfad & ResourceStrings.LookupString(498224) & strArr(j).Substring(0, strArr(j).IndexOf(ResourceStrings.LookupString(10201)))
                    Dim filInfo As New FileInfo(fstr)

                    ' Missing files are only collected in msg and never shown.
                    If filInfo.Exists = False Then
                        msg += Pfad & strArr(j).Substring(0, strArr(j).IndexOf(ResourceStrings.LookupString(10201))) & ResourceStrings.LookupString(22790)
                    End If

                Next

                If Not msg = "" Then
                    msg = msg.Substring(0, msg.Length - 1)
                    Dim ze() As String = Split(msg, ResourceStrings.LookupString(22790))
                End If

                Dim dir As New DirectoryInfo(Pfad & ResourceStrings.LookupString(498224))
                ' Lists the files in the subfolder under Pfad named by string 498224, to find
                ' those the checklist does not mention.
                For Each fi In dir.GetFiles

                    ' A match is a plain substring test of the file name against the whole entry,
                    ' so a name contained in a longer one also counts.
                    For j = 0 To strArr.Count - 2
                        If strArr(j).Contains(fi.ToString) Then Exit For
                    Next

                    ' Without Exit For, j ends one past the loop end, at Count - 1. With Count 4,
                    ' j stays at 0 to 2 on a match and reaches 3 when no entry matched.
                    If j >= strArr.Count - 1 Then

                        str1 += fi.ToString & ResourceStrings.LookupString(22790)

                    End If

                Next

                If Not str1 = "" Then
                    str1 = str1.Substring(0, str1.Length - 1)
                    Dim ze() As String = Split(str1, ResourceStrings.LookupString(22790))

                    ' Debug.Print writes to the debug listeners and is compiled only when DEBUG is
                    ' defined, so release builds print nothing.
                    Debug.Print(ResourceStrings.LookupString(498233))
                    For i = 0 To ze.Count - 1
                        Debug.Print(ze(i))
                    Next

                End If

                For j = 0 To strArr.Count - 2
                    ' Splits each entry at the first string 19217, and the comment starts two
                    ' characters after that position; an entry without it makes IndexOf return -1
                    ' and Substring throw into the empty Catch.
                    Dim sFile As String = strArr(j).Substring(0, strArr(j).IndexOf(ResourceStrings.LookupString(19217)))
                    Dim sComment As String = strArr(j).Substring(strArr(j).IndexOf(ResourceStrings.LookupString(19217)) + 2, strArr(j).Length - (strArr(j).IndexOf(ResourceStrings.LookupString(19217)) + 2))
                    Ausgabe += BuildChecklistEntry(sFile, sComment)
                Next

                Debug.Print(Ausgabe)

            Catch ex As Exception

            End Try

        Finally

            If Not (objReader Is Nothing) Then
                objReader.Close()
            End If
            If Not (objFileStream Is Nothing) Then
                objFileStream.Close()
            End If

        End Try

        Return rString

    End Function

    ''' <summary>
    ''' Builds one text block from fixed lookup strings, a rewritten form of the file name, the
    ''' comment and the original file name.
    ''' </summary>
    Private Function BuildChecklistEntry(ByVal DateiName As String, ByVal Kommentar As String) As String

        Dim rString As String = ""

        Try
            Dim Add As String = ""
            ' A file name without string 22237 gives LastIndexOf -1, so Substring throws and the
            ' Catch shows the error and returns an empty string.
            Dim sName = DateiName.Substring(0, DateiName.LastIndexOf(ResourceStrings.LookupString(22237)))
            Dim vm As String = DateiName

            Dim modus As Boolean = False

            ' The replacements run in this order, and each one works on the result of the ones
            ' before, so reordering can change the output.
            vm = vm.Replace(ResourceStrings.LookupString(502187), ResourceStrings.LookupString(502184))
            vm = vm.Replace(ResourceStrings.LookupString(502165), ResourceStrings.LookupString(502162))
            vm = vm.Replace(ResourceStrings.LookupString(502175), ResourceStrings.LookupString(502172))
            vm = vm.Replace(ResourceStrings.LookupString(502169), ResourceStrings.LookupString(502150))
            vm = vm.Replace(ResourceStrings.LookupString(502147), ResourceStrings.LookupString(502144))
            vm = vm.Replace(ResourceStrings.LookupString(502157), ResourceStrings.LookupString(502154))
            vm = vm.Replace(ResourceStrings.LookupString(502263), ResourceStrings.LookupString(502260))
            vm = vm.Replace(ResourceStrings.LookupString(29325), ResourceStrings.LookupString(34798))
            vm = vm.Replace(ResourceStrings.LookupString(60405), "")
            vm = vm.Replace(ResourceStrings.LookupString(54824), "")
            vm = vm.Replace(ResourceStrings.LookupString(19217), "")
            vm = vm.Replace(ResourceStrings.LookupString(29327), ResourceStrings.LookupString(34798))
            vm = vm.Replace(ResourceStrings.LookupString(22237), ResourceStrings.LookupString(34798))


            Add += ResourceStrings.LookupString(498261) & vm
            Add += ResourceStrings.LookupString(502243) & Kommentar


            Add += ResourceStrings.LookupString(502228)
            Add += ResourceStrings.LookupString(502211)
            Add += ResourceStrings.LookupString(502075)
            ' The unmodified file name is placed near the end of the block, after the fixed parts.
            Add += ResourceStrings.LookupString(502034) & DateiName
            Add += ResourceStrings.LookupString(502020)


            rString = Add

        Catch msg As Exception
            MsgBox(msg.Message)
        End Try

        Return rString

    End Function

    ''' <summary>
    ''' Splits the content into chunks and extracts a file part and a comment part from each chunk
    ''' that holds the required markers. Returns the entries joined and re-split on string 22790.
    ''' </summary>
    Public Function prepChecklist(ByVal _gsContent As String) As String()

        Dim vAndere() As String

        Dim Ausgabe As String = ""

        Try

            vAndere = Split(_gsContent, ResourceStrings.LookupString(498245))

            For i1 = 0 To vAndere.Length - 1

                Dim file As String = ""
                Dim Kommentar As String = ""

                ' A chunk counts only when string 498250 appears after its first character and
                ' string 498612 is present; all other chunks add nothing to the result.
                If vAndere(i1).IndexOf(ResourceStrings.LookupString(498250)) > 0 And vAndere(i1).Contains(ResourceStrings.LookupString(498612)) Then

                    ' The file part starts a fixed 7 characters after string 498595 and ends at
                    ' string 498612; if 498595 is absent, IndexOf gives -1 and the start is 6.
                    Dim i As Integer = vAndere(i1).IndexOf(ResourceStrings.LookupString(498595)) + 7
                    Dim j As Integer = vAndere(i1).IndexOf(ResourceStrings.LookupString(498612)) - i
                    file = vAndere(i1).Substring(i, j)

                    ' The comment starts a fixed 18 characters after string 498603 and ends at
                    ' string 498584; a negative length here throws into the Catch.
                    i = vAndere(i1).IndexOf(ResourceStrings.LookupString(498603)) + 18
                    j = vAndere(i1).IndexOf(ResourceStrings.LookupString(498584)) - i
                    Kommentar = vAndere(i1).Substring(i, j)

                    ' The comment is stored first and the file part second, each entry ending with
                    ' string 22790.
                    Ausgabe += Kommentar & ResourceStrings.LookupString(10201) & file + ResourceStrings.LookupString(22790)

                Else
                    vAndere(i1) = ResourceStrings.LookupString(498571) & vAndere(i1)
                End If


            Next

            ' The trailing separator gives one empty last element, which callers skip by stopping
            ' at Count - 2.
            Return Split(Ausgabe, ResourceStrings.LookupString(22790))

        Catch exc As Exception
            ' After logging, the function ends without Return, so the caller receives Nothing.
            lorreVel.clsJvErr.jvErr(exc, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    Private Sub HandleGbGewAuswahlClick(sender As Object, e As EventArgs) Handles ToolbarButton4.Click
        Dim frm As New frmSigeGewAuswahl
        frm.ShowDialog()
    End Sub


    Private Sub HandleLocationLookupClick(sender As Object, e As EventArgs) Handles ToolbarButton5.Click
        MsgBox(DescribeLocation(InputBox(ResourceStrings.LookupString(498678), ResourceStrings.LookupString(498661), ResourceStrings.LookupString(498668))))
    End Sub

    ''' <summary>
    ''' Classifies a typed path and returns either a resolved host name or the lookup text of the
    ''' reason the path was rejected, showing a message in the rejected case.
    ''' </summary>
    Private Function DescribeLocation(ByVal settings As String) As String

        ' String 29313 marks "no result yet"; each later check runs only while Ausgabe still holds
        ' it, so the first check that fails decides the outcome.
        Dim Ausgabe As String = ResourceStrings.LookupString(29313)

        ' Both exits lead out of the loop on the first pass, so the body runs once.
        Do While True

            Dim path_gefunden As Boolean = False

            Try

                Dim isWin As Boolean = lorreVel.SQLWerte.locMacIsWwServer

                ' On the server machine, Ausgabe leaves the marker value at once, so all path
                ' checks are skipped and only the message is shown.
                If isWin Then Ausgabe = ResourceStrings.LookupString(228545)

                Dim rdrives As New List(Of String)
                ' Collects the names of non-network drives without string 22235 for the
                ' local-drive test below.
                For Each r In IO.DriveInfo.GetDrives()
                    If Not r.DriveType = DriveType.Network Then
                        rdrives.Add(r.Name.Replace(ResourceStrings.LookupString(22235), ""))
                    End If
                Next

                ' InputBox returns an empty string on Cancel, so cancelling lands here.
                If settings = "" Then
                    Ausgabe = ResourceStrings.LookupString(23764)
                End If

                If Ausgabe = ResourceStrings.LookupString(29313) Then
                    If Not Directory.Exists(settings) Then
                        Ausgabe = ResourceStrings.LookupString(24384)
                    End If
                End If

                If Ausgabe = ResourceStrings.LookupString(29313) Then
                    If Not settings.StartsWith(ResourceStrings.LookupString(23079)) Then
                        ' The prefix runs up to and including the first string 44738. If that
                        ' string is absent, IndexOf -1 + 1 gives an empty prefix, which matches no
                        ' drive.
                        If rdrives.Contains(settings.Substring(0, settings.IndexOf(ResourceStrings.LookupString(44738)) + 1)) Then
                            Ausgabe = ResourceStrings.LookupString(23882)
                        End If
                    End If
                End If

                If Ausgabe = ResourceStrings.LookupString(29313) Then

                    Dim imp As String = settings

                    If imp.StartsWith(ResourceStrings.LookupString(23079)) Then

                        imp = imp.Substring(2)

                    End If

                    If imp.StartsWith(ResourceStrings.LookupString(22235)) Then
                        imp = imp.Substring(1)
                    End If


                    ' Keeps the first segment up to string 22235; without one, Substring(0, -1)
                    ' throws, the error is logged, and the marker value leads to its own message.
                    imp = imp.ToString.Substring(0, imp.ToString.IndexOf(ResourceStrings.LookupString(22235)))

                    ' A two-character segment is treated as a drive name; a numeric start is
                    ' treated as an address; anything else is accepted as the host.
                    If imp.Length = 2 Then
                        Ausgabe = ResourceStrings.LookupString(498625)
                    Else
                        ' A name shorter than 8 characters is tested whole.
                        If IsNumeric(imp.ToString.Substring(0, Math.Min(8, imp.Length))) Then
                            Ausgabe = ResourceStrings.LookupString(498638)
                        Else

                            Ausgabe = imp

                            path_gefunden = True

                        End If
                    End If

                    If Not path_gefunden Then

                        ' The branch runs only when the code text stored above converts to 41;
                        ' text that does not convert makes CInt throw into the outer handler.
                        If CInt(Ausgabe) = 41 Then

                            Dim remoteFolder As New System.Text.StringBuilder(255)
                            Dim pcname As String = ""
                            Try
                                lorreVel.clsLic.clsGetUncPath.WNetGetConnection(imp, remoteFolder, remoteFolder.Capacity)

                                ' Takes the remote name from index 2 up to the next string 22235
                                ' found from index 3, as in getUncPth.
                                Ausgabe = remoteFolder.ToString().Substring(2, remoteFolder.ToString().IndexOf(ResourceStrings.LookupString(22235), 3) - 2)

                                path_gefunden = True

                            Catch ex As Exception
                                lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
                            End Try
                        End If

                    End If

                    If Not path_gefunden Then

                        ' Reached when the 41 branch did not run or failed; a code text converting
                        ' to 42 triggers a DNS lookup of the segment.
                        If CInt(Ausgabe) = 42 Then

                            Try
                                Dim ipEntery As New System.Net.IPHostEntry
                                ipEntery = System.Net.Dns.GetHostEntry(imp)
                                ' The resolved host name is cut at its first string 22237; a name
                                ' without it throws and is logged.
                                Ausgabe = ipEntery.HostName.Substring(0, (ipEntery.HostName.IndexOf(ResourceStrings.LookupString(22237))))

                                path_gefunden = True

                            Catch ex As Exception
                                lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))

                            End Try
                        End If

                    End If

                End If

            Catch exc As Exception
                lorreVel.clsJvErr.jvErr(exc, True, "", "", False, ResourceStrings.LookupString(29313))
            End Try



            ' A found host returns directly, without any message.
            If path_gefunden Then
                Exit Do
            End If

            Dim msg As String = ResourceStrings.LookupString(498635)

            ' Adds the detail text that matches the rejection code; a code without a case leaves
            ' only the base message.
            Select Case Ausgabe
                Case ResourceStrings.LookupString(228545)
                    msg += ResourceStrings.LookupString(498457)

                Case ResourceStrings.LookupString(29313)
                    msg += ResourceStrings.LookupString(498528)

                Case ResourceStrings.LookupString(23764)
                    msg += ResourceStrings.LookupString(498514)

                Case ResourceStrings.LookupString(24384)
                    msg += ResourceStrings.LookupString(498499)

                Case ResourceStrings.LookupString(23882)
                    msg += ResourceStrings.LookupString(497855)

                Case ResourceStrings.LookupString(498625)
                    msg += ResourceStrings.LookupString(497837)

                Case ResourceStrings.LookupString(498638)
                    msg += ResourceStrings.LookupString(497804)

            End Select

            MsgBox(msg, vbInformation, ResourceStrings.LookupString(15202))

            Exit Do

        Loop

        ' The caller shows this value, so the user sees either the host or the code text.
        DescribeLocation = Ausgabe

    End Function

    ''' <summary>
    ''' Splits the input on semicolons, reports the field count and the number of six-field groups,
    ''' then lists the first field of each group.
    ''' </summary>
    Private Sub HandleSplitInputClick(sender As Object, e As EventArgs) Handles ToolbarButton6.Click
        Dim liste As String = InputBox(ResourceStrings.LookupString(497878), ResourceStrings.LookupString(497867), "")

        If Not liste = "" Then
            Dim flstr() As String = liste.Split(";"c)
            ' The / operator gives a Double, so 14 fields are reported as 2.333 groups.
            MsgBox(ResourceStrings.LookupString(497700) & flstr.Count & ResourceStrings.LookupString(497687) & flstr.Count / 6 & ResourceStrings.LookupString(497787))

            Dim s As String = ""
            Dim Nummer As Integer = 1

            ' Only complete groups are visited: with 14 fields, i takes 0 and 6, and fields 12 and
            ' 13 are ignored.
            For i = 0 To flstr.Count - 6 Step 6
                s += Nummer & ResourceStrings.LookupString(10217) & flstr(i).ToString & ResourceStrings.LookupString(29612)
                Nummer += 1
            Next

            MsgBox(s)
        End If

    End Sub

    ''' <summary>
    ''' Runs a fixed list of fifteen SQL commands through pfcSqlCmd on the secondary connection, in
    ''' list order.
    ''' </summary>
    Private Sub HandleRunSqlScriptsClick(sender As Object, e As EventArgs) Handles ToolbarButton7.Click
        Dim erst As New List(Of String)

        Dim Dat As New lorreVel.DBDaten(AppGlobals.SecondaryConnection)

        erst.Add(ResourceStrings.LookupString(497772))
        erst.Add(ResourceStrings.LookupString(498169))
        erst.Add(ResourceStrings.LookupString(498038))

        erst.Add(ResourceStrings.LookupString(499331))
        erst.Add(ResourceStrings.LookupString(499216))
        erst.Add(ResourceStrings.LookupString(499629))
        erst.Add(ResourceStrings.LookupString(499514))
        erst.Add(ResourceStrings.LookupString(498871))
        erst.Add(ResourceStrings.LookupString(498884))
        erst.Add(ResourceStrings.LookupString(498769))
        erst.Add(ResourceStrings.LookupString(499182))
        erst.Add(ResourceStrings.LookupString(499067))
        erst.Add(ResourceStrings.LookupString(492168))
        erst.Add(ResourceStrings.LookupString(492037))

        erst.Add(ResourceStrings.LookupString(492434))


        ' Each command has its own empty Catch, so a failing command is skipped silently and the
        ' rest still run.
        For Each r In erst

            Try
                Dat.pfcSqlCmd(r, True)
            Catch ex As Exception

            End Try

        Next


    End Sub


End Class
