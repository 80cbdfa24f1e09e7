' Manages the licence and test-access entries kept in an INI configuration file beside the
' application, along with the customer number and the file's version check. Every read and write
' goes through getIniVal and setIniVal, which find the folder via getIniPath, call the Win32
' profile-string functions and, for the sections listed in cryptValtue, decrypt or encrypt the
' value with clsVerschl. The licence count is the first three decoded characters of the stored
' LicKey. It sizes the numbered slots "1.", "2.", … in the licence section, and, doubled and
' clamped to 6–25, the slots in the test section. Each slot holds either licIsFree or a
' semicolon-joined user name, CPU id and MAC address, with a remaining-start counter added in test
' slots; a client is recognised by the user name alone. checkTestVersion and checkClientLic_old
' claim the first free slot for a new user, whereas checkClientLic only reports whether one
' exists.
Imports Wegweiser.modMain
Imports System.IO
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading
Imports combit.ListLabel18
Imports lorreVel
Imports lorreVel.clsJvErr
Imports lorreVel.modShared


Partial Module ModGlobal
    Partial Public Class clsLicense
        ''' <summary>
        ''' Marker value that identifies an unused slot. Empty slots are filled with it, and slots
        ''' holding exactly this value count as free when a new user is looked for.
        ''' </summary>
        Public Shared licIsFree As String
        ''' <summary>
        ''' Name of the INI section that holds the regular licence slots. cryptValtue treats it as
        ''' encrypted, so its values pass through clsVerschl on every read and write.
        ''' </summary>
        Public Shared iniSektionLic As String
        ''' <summary>
        ''' Name of the INI section that holds the test-access slots. It is encrypted like
        ''' iniSektionLic, and its slot count is derived from twice the licence count.
        ''' </summary>
        Public Shared iniSektionTest As String

        ''' <summary>
        ''' löst eine Abfrage aus, wenn die Anzahl Lizenzen reduziert wird
        ''' </summary>
        Public Shared Function licKeyCompareAmount(licKey As String, Optional silent As Boolean = True) As Boolean

            Dim licKeyDb As String

            ' The result starts as True. Only a confirmed reduction that the user cancels, or an
            ' exception, turns it to False, so an increase or an equal count passes without a
            ' prompt.
            Try
                licKeyCompareAmount = True

                'LicKey entschlüsseln
                If checkLicKeyExt() Then
                    licKey = DeCode(licKey)

                    ' The stored key is read through getIniVal, which already decrypts this
                    ' section, and is then run through DeCode like the new key. Only the first
                    ' three characters, the licence count, are compared.
                    licKeyDb = DeCode(getIniVal("WEG_SELDARIO_LZN", "LicKey")).Substring(0, 3)
                    Dim ansplit As String = licKey.Substring(0, 3)

                    ' This is a string comparison of two three-character counts, which orders them
                    ' like numbers as long as both are zero-padded digits. For example, "005" <
                    ' "010" holds, so reducing from 10 to 5 licences leads to the prompt.
                    If ansplit < licKeyDb Then
                        'Anpassung der Anzahl Lizenzen
                        If silent = False Then
                            If MsgBox("Sie verringen die Anzahl Ihrer Lizenzen von " & CInt(licKeyDb) & " auf " & CInt(ansplit) & ". Sind Sie sicher?", vbOKCancel) <> vbOK Then
                                licKeyCompareAmount = False
                            End If
                        End If
                    End If
                End If

            Catch ex As Exception
                jvErr(ex, True)
                licKeyCompareAmount = False
            End Try

        End Function

        ''' <summary>
        ''' prüft die Version der ini und setzt ggf. Fehler
        ''' </summary>
        Public Shared Function chkIniVersion(Optional silent As Boolean = True) As Boolean

            Dim iniVersion As String = ""

            Try
                ' The result stays False unless the stored version matches, so any exception path
                ' also reports a mismatch.
                chkIniVersion = False
                ' BraveRio_Version is not a section listed in cryptValtue, so this value is read as
                ' plain text.
                iniVersion = getIniVal("BraveRio_Version", "Version", "braverio.ini")

                If iniVersion = My.Application.Info.Version.Major.ToString Then
                    'alles ok -> nichts unternehmen
                    chkIniVersion = True
                Else
                    If Not silent Then
                        ' Server machines get a message that points to the installation
                        ' instructions, and other clients are told to contact their administrator.
                        If SQLWerte.locMacIsWwServer Then
                            MsgBox("Fehler beim Versionsabgleich der Konfigurationsdatei ""braverio.ini""." & vbCrLf &
                                   "Bitte prüfen Sie den entsprechenden Eintrag in der Installationsanleitung." & vbCrLf &
                                   "Wenn Sie den Fehler nicht beheben können, kontaktieren Sie ""support@beispiel.example""", MsgBoxStyle.Information, "Initialisierungsfehler")
                        Else
                            MsgBox("Fehler in der Konfigurationsdatei ""braverio.ini"". Bitte kontaktieren Sie ihren Administrator", MsgBoxStyle.Information, "Versionsfehler")
                        End If
                    End If
                    Try
                        ' Raises a runtime error on purpose so that the mismatch reaches jvErr as
                        ' an exception, carrying the context text below, even when silent
                        ' suppresses the message boxes.
                        Error 1
                    Catch ex As Exception
                        jvErr(ex, True, "initSql, Initialisierungsfehler, Fehler beim Versionsabgleich der Konfigurationsdatei ""braverio.ini""", "", True)
                    End Try
                End If

            Catch ex As Exception
                jvErr(ex, True)
                chkIniVersion = False
            End Try

        End Function

        ''' <summary>
        ''' fragt die Kundennummer ab und speichert sie in der Konfiguration
        ''' </summary>
        Public Shared Function setCstKey() As Boolean
            ' Stays False when the input is empty or an exception occurs. The Catch block is
            ' empty, so failures are swallowed and the function's default False is returned.
            Dim retval As Boolean = False
            Dim idCst As String = ""

            Try
                idCst = getCstKeyInput()

                If idCst <> "" Then
                    ' The section WEG_SELDARIO_LZN is listed in cryptValtue, so setIniVal stores
                    ' the customer number encrypted and its result reports whether the read-back
                    ' matched.
                    retval = setIniVal("WEG_SELDARIO_LZN", "idCst", idCst)
                End If

                Return retval

            Catch ex As Exception
            End Try
        End Function

        ''' <summary>
        ''' gibt eine CstKey-Angabe des Users zurück
        ''' </summary>
        Public Shared Function getCstKeyInput() As String
            Dim retval As String = ""
            Dim bolCheck As Boolean = True
            Dim idCstInput As String = ""

            Try
                ' Only an administrator who is already logged in, or who passes checkUserIsAdmin,
                ' is asked. Anyone else gets an empty string without a prompt.
                If gWwAdmIsLogged = True Or checkUserIsAdmin(True) = True Then
                    While bolCheck = True
                        ' With a debugger attached, the prompt is prefilled with a test number so
                        ' that it can be confirmed directly.
                        If Debugger.IsAttached Then
                            idCstInput = InputBox("Bitte Kundennummer angeben." & vbCrLf & "Sie finden Ihre Kundennummer auf Ihrer Rechnung", "GaldeTro-Wegweiser, Serverkonfiguration", "000001")
                        Else
                            idCstInput = InputBox("Bitte Kundennummer angeben." & vbCrLf & "Sie finden Ihre Kundennummer auf Ihrer Rechnung", "GaldeTro-Wegweiser, Serverkonfiguration", "")
                        End If

                        ' InputBox also returns an empty string when its Cancel button is pressed,
                        ' so Cancel here only repeats the prompt. Leaving the loop without a
                        ' number is possible only through the Cancel button of the error message
                        ' below.
                        If idCstInput.Length = 0 Then
                            'leere Eingabe -> erneut abfragen
                        ElseIf Not idCstInput.Length = 6 Or Not IsNumeric(idCstInput) Then
                            If MsgBox("Eingabefehler, bitte ändern Sie die Eingabe.", MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok Then
                                bolCheck = False
                                ' Clearing the input makes the caller see an empty string, which
                                ' setCstKey treats as "nothing to store".
                                idCstInput = ""
                            End If
                        Else
                            bolCheck = False
                        End If

                    End While
                End If

                Return idCstInput

            Catch ex As Exception
                jvErr(ex, True)
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' gibt den Pfad der Konfigurationsdatei zurück
        ''' </summary>
        Public Shared Function getIniPath(Optional silent As Boolean = True) As String
            Dim retval As String = ""
            Dim start_path As String = Application.StartupPath

            Try
                'Pfad der Datei ermitteln
                Dim intPos As Integer = start_path.LastIndexOf("\") + 1
                start_path = start_path.Substring(0, intPos)

                If FileExists(start_path & "braverio.ini") Then
                    retval = start_path
                Else
                    ' The message is shown even when silent is True. The empty result then makes
                    ' callers such as checkTestVersion and checkClientLic stop early.
                    MsgBox("""braverio.ini"" kann nicht gefunden werden. Der Wegweiser kann nicht gestartet werden")
                End If

            Catch ex As Exception
                jvErr(ex, True)
            End Try

            Return retval

        End Function

        ''' <summary>
        ''' gibt die Anzahl der Lizenzen zurück
        ''' </summary>
        Public Shared Function getNoOfLics() As Integer

            Try
                Dim ReturnedString As String

                'stringbuilder wegen variabler Länge der ausgelesenen Eigenschaft
                Dim aBuilder As New StringBuilder(500)

                'Initialisierungsdaten enthalten
                Dim start_path As String = getIniPath()

                Dim alic As Integer = 0

                ' The value is read raw here instead of through getIniVal, so it is decrypted
                ' explicitly on the next line before DeCode is applied. This is the same two-step
                ' pipeline that licKeyCompareAmount uses through getIniVal.
                Dim llen = GetPrivateProfileString("WEG_SELDARIO_LZN", "LicKey", "", aBuilder, aBuilder.Capacity, start_path & "braverio.ini")
                ReturnedString = aBuilder.ToString

                'wenn der String leer ist, hat noch keine Anmeldung stattgefunden
                If ReturnedString = "" Then
                    alic = 0
                Else
                    ReturnedString = clsVerschl.TextEntschluesseln(ReturnedString)
                    ReturnedString = DeCode(ReturnedString)
                    ' The licence count is the first three characters of the decoded key. For
                    ' example, a decoded key that starts with "012" gives 12. A key that decodes
                    ' to fewer than three characters, or to non-digits, throws here, and the Catch
                    ' then returns 0.
                    alic = CInt(ReturnedString.Substring(0, 3))
                End If

                Return alic

            Catch ex As Exception
                jvErr(ex, True)
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' gibt einen Wert aus der Konfigurationsdatei zurück
        ''' Achtung: Verschlüsselungsannahme ist in cryptValtue() festgehalten
        ''' </summary>
        Public Shared Function getIniVal(Sektion As String, Schluessel As String, Optional iniName As String = "braverio.ini") As String

            Try
                Dim ReturnedString As String = ""

                'stringbuilder wegen variabler Länge der ausgelesenen Eigenschaft
                Dim aBuilder As New StringBuilder(500)

                'Initialisierungsdaten enthalten
                Dim start_path As String = getIniPath()
                ' A missing key or a missing file yields the empty default, so callers cannot tell
                ' a missing entry from an empty value.
                GetPrivateProfileString(Sektion, Schluessel, "", aBuilder, aBuilder.Capacity, start_path & iniName)
                ReturnedString = aBuilder.ToString

                ' Decryption depends only on the section name, so every key of an encrypted
                ' section must be written through setIniVal to be readable here.
                If cryptValtue(Sektion) Then
                    Return clsVerschl.TextEntschluesseln(ReturnedString)
                End If

                Return ReturnedString

            Catch ex As Exception
                jvErr(ex, True)
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' prüft, ob der Wert in der *.ini geschützt ist
        ''' -> vergleiche getIniVal
        ''' </summary>
        ''' <param name="sektion">IniSektion</param>
        ''' <returns>true, falls der Wert verschlüsselt hinterlegt ist</returns>
        Private Shared Function cryptValtue(sektion As String) As Boolean
            Dim bCrypt As Boolean = False

            Try
                Select Case sektion
                    ' Both section names come from the shared fields, so they must be set before
                    ' any read or write of those sections. Otherwise the comparison is made
                    ' against their current values.
                    Case clsLicense.iniSektionLic, clsLicense.iniSektionTest
                        'hier liegt der Wert verschlüsselt vor
                        bCrypt = True
                    Case "WEG_SELDARIO_LZN"
                        'hier liegt der Wert verschlüsselt vor
                        bCrypt = True
                End Select

                ' Any section not listed here is stored and read as plain text.
                Return bCrypt

            Catch ex As Exception
                jvErr(ex, True)
            End Try
        End Function

        ''' <summary>
        ''' Setzt einen Wert in der Konfiguration
        ''' </summary>
        Public Shared Function setIniVal(Sektion As String, Schluessel As String, Wert As String, Optional iniName As String = "braverio.ini") As Boolean

            Try
                'Parameterprüfung
                If Sektion = "" Then Return False
                If Schluessel = "" Then Return False

                ' The value is encrypted before the empty check below, so for encrypted sections
                ' it is the ciphertext that is compared to "".
                If cryptValtue(Sektion) Then Wert = clsVerschl.TextVerschluesseln(Wert)

                Dim Retries As Integer = 0
                Dim start_path As String = getIniPath()

                Dim fi As New FileInfo(start_path & iniName)
                ' setIniVal never creates the file; a missing INI file makes every write fail.
                If Not fi.Exists Then
                    Return False
                End If

                ' Waits in steps of 500 ms, up to roughly five seconds, for the file to stop being
                ' read-only before writing.
                For Retries = 1 To 10
                    If fi.IsReadOnly = False Then
                        Exit For
                    End If
                    Thread.Sleep(500)
                Next

                If Retries = 10 Then
                    Return False
                End If

                If Wert = "" Then
                    ' Passing Nothing as the value makes WritePrivateProfileString delete the key
                    ' instead of writing an empty entry.
                    WritePrivateProfileString(Sektion, Schluessel, Nothing, start_path & iniName)
                Else
                    WritePrivateProfileString(Sektion, Schluessel, Wert, start_path & iniName)
                End If

                'check if succeeded!
                Dim aBuilder As New StringBuilder(500)
                ' Reads the entry back and compares it with the value just written (the encrypted
                ' form for encrypted sections). The result is True only when both are identical,
                ' so a silently failed write is reported as False.
                GetPrivateProfileString(Sektion, Schluessel, "", aBuilder, aBuilder.Capacity, start_path & iniName)
                Dim compareValue As String = aBuilder.ToString
                If Not compareValue = Wert Then
                    Return False
                Else
                    Return True
                End If

            Catch ex As Exception
                jvErr(ex, True)
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Verschiebt der Lizenzschlüssel in die ini
        ''' und aktualisiert die lokalen Anzahllizenzen
        ''' </summary>
        Public Shared Function setLicAmntToIni(oldLicAmt As Integer) As Integer
            Try
                Dim check As String
                Dim ic As Integer
                ' The new count comes from the LicKey already stored in the file, so the new key
                ' must be written before this call.
                Dim newLicAmnt As Integer = getNoOfLics()

                'for all
                For ic = 1 To newLicAmnt
                    check = getIniVal(iniSektionLic, CStr(ic) & ".")
                    If check = "" Then
                        setIniVal(iniSektionLic, CStr(ic) & ".", clsLicense.licIsFree)
                    End If
                Next
                ' if lic decreased, reset newly free licences
                If oldLicAmt > newLicAmnt Then
                    For ic = newLicAmnt + 1 To oldLicAmt
                        setIniVal(iniSektionLic, CStr(ic) & ".", Nothing)
                    Next
                End If

            Catch ex As Exception
                jvErr(ex, True)

            End Try
        End Function

        ''' <summary>
        ''' Verschiebt den Standardtestkey in die ini
        ''' und aktualisiert die lokalen Anzahllizenzen
        ''' </summary>
        Public Shared Function setTestLicAmntToIni() As Integer
            Dim testLicKey As String = ""
            Dim licAmnt As Integer
            Dim i As Integer

            Try
                ' get Lizenzkey addendum = twice the licence amount
                licAmnt = getNoOfLics() * 2
                'set minimum to 6 licences
                If licAmnt < 6 Then licAmnt = 6
                'set maximum to 25 licences
                If licAmnt > 25 Then licAmnt = 25

                For i = 1 To licAmnt
                    testLicKey = getIniVal(iniSektionTest, CStr(i) & ".")
                    ' Only missing test slots are filled, so existing test entries and their
                    ' counters stay untouched.
                    If testLicKey = "" Then setIniVal(iniSektionTest, CStr(i) & ".", licIsFree)
                Next

            Catch ex As Exception
                jvErr(ex, True)

            End Try
        End Function

        'Acces crypted values (license)
        Public Shared Function checkTestVersion() As Integer
            Dim i As Integer = 0
            Dim ic As Integer
            Dim CompVal As Integer = 0
            Dim Compare As String
            Dim CmpSplit() As String
            Dim compareString As String
            Dim path As String = ""

            Try
                path = getIniPath()
                If path = "" Then
                    MsgBox("Ini kann nicht gefunden werden.")
                    Return 0
                End If

                ' i records the first free test slot, which a new test user receives if no
                ' existing entry matches.
                i = 0
                'set minimum to 6 licences
                Dim licAmntTest As Integer = getNoOfLics() * 2
                If licAmntTest < 6 Then licAmntTest = 6
                'set maximum to 25 licences
                If licAmntTest > 25 Then licAmntTest = 25

                'do if key not valid (= test or false key )
                For ic = 1 To licAmntTest
                    Compare = getIniVal(iniSektionTest, CStr(ic) & ".")
                    ' Empty and free slots are both written with the free marker. This normalises
                    ' empty slots so that later reads find the marker.
                    If Compare = "" Or Compare = licIsFree Then
                        If i = 0 Then
                            i = ic
                        End If
                        'gewünschter Lizenzeintrag
                        setIniVal(iniSektionTest, CStr(ic) & ".", licIsFree)
                    End If
                Next

                Dim clientInfos(3) As String
                clientInfos(0) = My.Computer.Name
                clientInfos(1) = clsIds.getCPU_ID
                clientInfos(2) = clsIds.getMacAddress

                'für die Testversion wahlweise auch den Benutzernamen als Identifikator verwenden
                clientInfos(0) = getUserName()
                compareString = clientInfos(0) & ";" & clientInfos(1) & ";" & clientInfos(2)

                For ic = 1 To licAmntTest
                    CompVal = 0
                    Compare = getIniVal(iniSektionTest, CStr(ic) & ".")
                    CmpSplit = Split(Compare, ";")
                    ' Test entries have four fields: user, CPU id, MAC address and remaining
                    ' starts. Entries with any other field count are skipped.
                    If CmpSplit.Count = 4 Then
                        If clientInfos(0) = CmpSplit(0) Then
                            CompVal = 1
                        End If

                        If CompVal > 0 Then
                            ' A positive counter is decremented and rewritten with the current
                            ' machine data. For example, "u;c;m;3" becomes "u;c';m';2" and the
                            ' function returns 2. A counter of 0 marks the user as a demo user and
                            ' returns 0.
                            If CInt(CmpSplit(3)) > 0 Then
                                setIniVal(iniSektionTest, CStr(ic) & ".", compareString & ";" & CStr(CInt(CmpSplit(3)) - 1))
                                AppGlobals.LicenseInfo.wwVersion = "Testversion"
                                checkTestVersion = CInt(CmpSplit(3)) - 1
                                Exit Function
                            Else
                                AppGlobals.LicenseInfo.wwVersion = "Demoversion"
                                checkTestVersion = 0
                                Exit Function
                            End If
                        End If
                    End If
                Next

                'Neue lizenz freigeben
                If i > 0 Then
                    'Lizenz freigeben
                    MsgBox("Sie erhalten hiermit einen Testzugang zum GALDETRO-Wegweiser." & vbCrLf & vbCrLf & "Der Testzugang kann 10-mal ohne Einschränkungen verwendet werden." & vbCrLf &
                           "Sofern eine freie Lizenz verfügbar ist, können Sie Ihren Wegweiser bei Programmstart wahlweise lizenzieren. Wenn dies nicht möglich ist, wenden Sie sich bitte an Ihren Administrator.", vbOKOnly, "Anwenderregistrierung")
                    ' A new test user gets a counter of 10, written into the first free slot, and
                    ' 10 is returned.
                    setIniVal(iniSektionTest, CStr(i) & ".", compareString & ";10")
                    globLastWad = "Test" & My.Application.Info.Version.Major
                    AppGlobals.LicenseInfo.wwVersion = "Testversion"
                    Return 10
                End If

            Catch ex As Exception
                ' When neither a matching entry nor a free slot is found, or an exception occurs,
                ' the function returns Integer's default 0, which runTestVersion treats as an
                ' expired test.
                jvErr(ex, True)
            End Try

        End Function

        'Acces crypted values (license)
        Public Shared Function runTestVersion() As Boolean
            Dim runTest As Integer
            Dim retVal As Boolean = False

            'Check test status
            runTest = checkTestVersion()

            Try
                If runTest > 0 Then
                    ' The message shows one less than the returned value. For example, a new user
                    ' (10 returned) sees 9 remaining starts, and a return of 1 shows 0 but still
                    ' allows this start.
                    MsgBox("Der Wegweiser steht Ihnen zum testen zur Verfügung." & vbCrLf & "Verbleibende Starts als unregistrierte Testversion: " & (runTest - 1), MsgBoxStyle.OkOnly, "TESTVERSION")
                    globLastWad = "Test" & My.Application.Info.Version.Major
                    retVal = True
                Else
                    MsgBox("Der Testzeitraum ist abgelaufen." & vbCrLf & "Wenn Sie weiter mit dem Wegweiser arbeiten möchten, müssen Sie sich registrieren.", MsgBoxStyle.OkOnly, "Testzeitraum abgelaufen")
                    retVal = False
                End If

                Return retVal

            Catch ex As Exception
                jvErr(ex, True)
                Return False
            End Try
        End Function


        'Regular checkAccess with crypted values (license user)
        Public Shared Function checkClientLic_old(Optional test As Boolean = False) As Boolean
            Dim IniPath As String = getIniPath()
            Dim ic As Integer
            Dim icNew As Integer
            Dim CompVal As Integer
            Dim Compare As String
            Dim CmpSplit() As String
            Dim compareString As String

            Try
                If IniPath = "" Then
                    MsgBox("Ini kann nicht gefunden werden.")
                    Return False
                End If

                icNew = 0
                ' Only the regular licence slots are scanned here, without the doubling used for
                ' test slots, so a count of 0 means no slot can be matched or claimed.
                Dim licAmntTest As Integer = getNoOfLics()

                'do if key not valid (= test or false key )
                For ic = 1 To licAmntTest
                    Compare = getIniVal(iniSektionLic, CStr(ic) & ".")
                    If Compare = "" Or Compare = licIsFree Then
                        If icNew = 0 Then
                            icNew = ic
                        End If
                        'gewünschter Lizenzeintrag
                        setIniVal(iniSektionLic, CStr(ic) & ".", licIsFree)
                    End If
                Next

                Dim clientInfos(3) As String
                clientInfos(0) = My.Computer.Name
                clientInfos(1) = clsIds.getCPU_ID
                clientInfos(2) = clsIds.getMacAddress

                'für die Testversion wahlweise auch den Benutzernamen als Identifikator verwenden
                clientInfos(0) = getUserName()
                compareString = clientInfos(0) & ";" & clientInfos(1) & ";" & clientInfos(2)

                For ic = 1 To licAmntTest
                    CompVal = 0
                    Compare = getIniVal(iniSektionLic, CStr(ic) & ".")
                    CmpSplit = Split(Compare, ";")
                    ' Regular licence entries have exactly three fields: user, CPU id and MAC
                    ' address. User names are compared case-sensitively here.
                    If CmpSplit.Count = 3 Then
                        If clientInfos(0) = CmpSplit(0) Then
                            'client identified
                            setIniVal(iniSektionLic, CStr(ic) & ".", compareString)
                            AppGlobals.LicenseInfo.wwVersion = "lizenziert"
                            Return True
                        Else
                            If CompVal = 2 Then
                                AppGlobals.LicenseInfo.wwVersion = "lizenziert"
                                Return True
                            End If
                        End If
                    End If
                Next

                'Neue lizenz freigeben
                If icNew > 0 Then
                    'Lizenz freigeben
                    If MsgBox("Klicken Sie ""OK"" um sich für die Verwendung des GALDETRO-Wegweisers zu registrieren." & vbCrLf & "Klicken Sie auf ""Abbrechen"", um die Testversion zu starten. Sie können die Registrierung dann beim nächsten Start vornehmen.", MsgBoxStyle.OkCancel, "GALDETRO-Wegweiser Anwenderregistrierung") = MsgBoxResult.Ok Then
                        Dim clpbText As New clsPbText
                        ' The progress display runs on its own thread for a fixed sleep time, 7 s
                        ' or 3 s under a debugger, and the thread is then aborted. No work is done
                        ' while it is shown.
                        Dim pbTextTh = New Threading.Thread(AddressOf progBarAsThread)
                        Dim progSleep As Integer = 7000
                        If Debugger.IsAttached Then
                            progSleep = 3000
                        End If
                        clpbText.txtTitle = "GALDETRO-Wegweiser Anwender registrieren"
                        clpbText.txtText = "Lizenzeinträge aktualisieren"
                        clpbText.txtFrom = "1"
                        clpbText.txtTo = "2"
                        pbTextTh.Start(clpbText)
                        Thread.Sleep(progSleep)
                        pbTextTh.Abort()

                        Dim pbTextConnTh = New Threading.Thread(AddressOf progBarAsThread)
                        clpbText.txtText = "Anwender registrieren"
                        clpbText.txtFrom = "2"
                        clpbText.txtTo = "2"
                        pbTextConnTh.Start(clpbText)
                        If Debugger.IsAttached = False Then
                            ' The second display runs 4 s normally, but keeps 3 s under a debugger
                            ' because progSleep was already lowered above.
                            progSleep = 4000
                        End If
                        Thread.Sleep(progSleep)
                        pbTextConnTh.Abort()

                        MsgBox("Sie haben sich erfolgreich am GALDETRO Wegweiser registriert.")

                        ' The first free slot found in the first loop is claimed for this user
                        ' with the current identification string.
                        setIniVal(iniSektionLic, CStr(icNew) & ".", compareString)
                        AppGlobals.LicenseInfo.wwVersion = "lizenziert"
                        Return True

                    Else
                        ' Cancelling the registration returns False, and so does having no free
                        ' slot (via the final Return False).
                        Return False
                    End If

                End If

                Return False

            Catch ex As Exception
                jvErr(ex, True)
                Return False
            End Try
        End Function


        ''' <summary>
        ''' Prüft die Lizenz des Anwenders und ergänzt fehlende Lizenzeinträge
        ''' </summary>
        ''' <param name="test"></param>
        ''' <returns>Integer: 1 = lizenziert, 2 = freie Lizenz vorhanden, 3 = keine freie Lizenz, 4 = Fehler</returns>
        Public Shared Function checkClientLic(Optional test As Boolean = False) As Integer
            Dim IniPath As String = getIniPath()
            ' The default 4 (error) is returned when the INI path is missing or an exception
            ' occurs.
            Dim retval As Integer = 4
            Dim ic As Integer
            Dim icNewLic As Integer
            Dim Compare As String
            Dim CmpSplit() As String
            Dim compareString As String

            Try
                If IniPath = "" Then
                    MsgBox("Ini kann nicht gefunden werden.")
                    Return 4
                End If

                'ermittle freie Lizenz, lege Key der Lizenz fest
                icNewLic = 0
                Dim licAmntTest As Integer = getNoOfLics()
                ' Empty slots are written with the free marker, but Compare still holds the empty
                ' string, so the check below also counts them as free.
                For ic = 1 To licAmntTest
                    Compare = getIniVal(iniSektionLic, CStr(ic) & ".")
                    If Compare = "" Then
                        setIniVal(iniSektionLic, CStr(ic) & ".", licIsFree)
                    End If

                    'gewünschter Lizenzeintrag
                    If Compare = "" Or Compare = licIsFree Then
                        ' Only the first free slot is remembered. It is used only to decide
                        ' between results 2 and 3; this function never writes the user into it.
                        If icNewLic = 0 Then
                            icNewLic = ic
                        End If
                    End If
                Next

                'Eintrag für Lizenznehmer erstellen, comparestring erstellen
                Dim clientInfos(3) As String
                'für die Testversion wahlweise auch den Benutzernamen als Identifikator verwenden
                clientInfos(0) = getUserName()
                clientInfos(1) = clsIds.getCPU_ID
                clientInfos(2) = clsIds.getMacAddress
                compareString = clientInfos(0) & ";" & clientInfos(1) & ";" & clientInfos(2)

                'Schlüssel überprüfen
                For ic = 1 To licAmntTest
                    Compare = getIniVal(iniSektionLic, CStr(ic) & ".")
                    CmpSplit = Split(Compare, ";")
                    If CmpSplit.Count = 3 Then
                        ' User names are compared case-insensitively, e.g. "Mueller" matches
                        ' "MUELLER". The loop does not stop at the first match, so every matching
                        ' slot, including duplicates, is rewritten with the current machine data.
                        If clientInfos(0).ToUpper = CmpSplit(0).ToUpper Then
                            'nachschreiben der Lizenz, falls der Lizenzierer einen zentral verwalteten Starter verwendet
                            'oder der Eintrag doppelt bzw. fehlerhaft ist
                            setIniVal(iniSektionLic, CStr(ic) & ".", compareString)
                            AppGlobals.LicenseInfo.wwVersion = "lizenziert"
                            retval = 1
                        End If
                    End If
                Next

                ' Without a match, the result tells the caller whether registration is possible
                ' (2) or all slots are taken (3). With a licence count of 0 the result is always
                ' 3.
                If retval <> 1 Then
                    If icNewLic > 0 Then
                        'freie Lizenz vorhanden
                        retval = 2
                    Else
                        'keine freie Lizenz vorhanden
                        retval = 3
                    End If
                End If

                Return retval

            Catch ex As Exception
                jvErr(ex, True)
                Return 4
            End Try
        End Function


    End Class

End Module
