' Opens a download page through modShared.OpenDoc and records the day of the call in the registry,
' alongside a helper that reads one value from a Current User or Local Machine registry key.
' OpenDocumentWithDateStamp builds the address from the application version. It can append pairs
' read from a .ver file, which it then deletes. After the page is opened it writes a yyyyMMdd
' stamp. Every exception in that chain is swallowed, so a failure at any step silently skips all
' later steps, including the stamp.
Imports lorreVel
Imports System.IO

Module DocumentOpener

    Private mReserve1 As String
    Private mReserve2 As String

    ''' <summary>
    ''' Öffnet die Update-Seite des Herstellers mit den Versionsangaben und speichert das Datum des Aufrufs in der Registry
    ''' </summary>
    Sub OpenDocumentWithDateStamp()
        Dim regPfad As String = DatabaseUpdater.ExecutablePath
        Dim appversion As String
        Try
            Dim basis As String = "http://www.vendor.example/downloads/"
            If DatabaseUpdater.AlreadyResolved Then basis = ResourceStrings.LookupString(724446)
            ' The version part is Major, then the literal "011", then Minor. Version 5.3 gives
            ' basis & "50113". The whole string is later appended to My.Settings.sppUrl, so basis
            ' follows that prefix.
            Dim generalneu As String = basis & My.Application.Info.Version.Major & "011" & My.Application.Info.Version.Minor
            Dim dateiname As String = DatabaseUpdater.AppDirectory & DatabaseUpdater.DataFolderNames(6) & ".ver"
            ' The query part is added only when the .ver file exists and no debugger is attached,
            ' so a debugging session opens the page without it and leaves the file in place.
            If File.Exists(dateiname) And Not Debugger.IsAttached Then
                Dim fstream As System.IO.StreamReader = Nothing
                Dim tstream As System.IO.FileStream = Nothing
                Dim s As String
                Dim temp As String
                Dim arrTeile As String()
                s = "?arch=general"
                tstream = File.Open(dateiname, FileMode.Open, FileAccess.Read)
                Try
                    fstream = New IO.StreamReader(tstream, System.Text.Encoding.Default)
                    Do While fstream.EndOfStream = False
                        temp = fstream.ReadLine()
                        ' Each line must split into at least two parts. A line without the
                        ' separator makes arrTeile(1) throw: the Finally still closes the streams,
                        ' and the outer Catch then skips both opening the page and the stamp.
                        arrTeile = Split(temp, ResourceStrings.LookupString(29325))
                        ' Each line appends its first two parts after "?arch=general", each
                        ' followed by the same looked-up string. Parts beyond the second are
                        ' dropped.
                        s = s & arrTeile(0) & ResourceStrings.LookupString(22790) & arrTeile(1) & ResourceStrings.LookupString(22790)
                    Loop
                    generalneu += s
                Finally
                    ' fstream is Nothing only if creating the reader failed, which is why tstream
                    ' is closed on its own in every case.
                    If fstream IsNot Nothing Then fstream.Close()
                    tstream.Close()
                End Try
                Try
                    ' The file is consumed once it has been read, unless SkipRegistryCheck is set.
                    ' A failed delete is ignored so the page still opens.
                    If Not DatabaseUpdater.SkipRegistryCheck Then File.Delete(dateiname)
                Catch ex As Exception

                End Try
            End If
            modShared.OpenDoc(My.Settings.sppUrl & generalneu)

            ' Month and day are zero-padded to two digits. Month 3 and day 7 give "03" and "07",
            ' so the stamp is the four-digit year followed by "0307".
            Dim stra As String = DateTime.Today.Month.ToString()
            If Len(stra) = 1 Then stra = "0" & stra
            Dim strb As String = DateTime.Today.Day.ToString()
            If Len(strb) = 1 Then strb = "0" & strb

            appversion = DateTime.Today.Year.ToString & stra & strb
            ' This is reached only when everything above returned without throwing, so the stored
            ' day marks the last call that got this far.
            clsRegistry.setKeyAndVal(DatabaseUpdater.ExecutablePath, ResourceStrings.LookupString(719920), appversion, ResourceStrings.LookupString(19991))

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Holt eine Variable für einen Applikationspfad aus der Registry
    ''' </summary>
    ''' <param name="tmpPfad">Pfad in Registry</param>
    ''' <param name="tmpVar">Name der Variable, in der der eigentliche Wert abgelegt ist</param>
    ''' <param name="scope">Registry-Scope: Current User oder Local Machine (CU | LM)</param>
    Private Function getPfadFromRegistry(tmpPfad As String, tmpVar As String, Optional ByVal scope As String = "CU") As String
        Try
            Dim tmpBest As String = ""
            ' Current User is opened first. For the Local Machine scope that key is closed and
            ' replaced, so at most one key is open at a time.
            Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(tmpPfad, False)
            If scope = ResourceStrings.LookupString(724500) Then
                If key IsNot Nothing Then key.Close()
                key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(tmpPfad, False)
            End If
            If key Is Nothing Then Return ""
            Try
                ' GetValue yields Nothing for a missing value. ToString then throws, and the outer
                ' Catch returns an empty string, the same result as for a missing key.
                tmpBest = key.GetValue(tmpVar).ToString()
            Finally
                key.Close()
            End Try
            Return tmpBest
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Sub Reserved()

    End Sub

    Function IsEnabled() As Boolean
        Dim ReturnValue As Boolean
        Return ReturnValue
    End Function

End Module
