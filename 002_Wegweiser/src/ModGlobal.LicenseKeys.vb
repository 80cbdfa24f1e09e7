' Handles client licensing and AMS certificate numbers for the application. License keys are
' encrypted with clsVerschl and stored either under [WEG_SELDARIO_LZN] in a braverio.ini one
' folder above the startup folder or in the current-user registry; getLicKey reads the ini copy
' back for comparison. SetClientLic registers the current Windows user by writing a "user;cpu;mac"
' entry into the first free numbered slot of the license section. clsAms validates a fixed
' 20-character AMS number layout, and checkAmsDate turns its month and year into a month offset
' from today that decides validity and expiry warnings.
Imports lorreVel
Imports lorreVel.clsJvErr
Imports lorreVel.modShared.clsIds

Partial Module ModGlobal

    Partial Public Class clsLicense

        ''' <summary>
        ''' returns True if sucessfull
        ''' </summary>
        ''' <remarks></remarks>
        Public Shared Function SetClientLic(Optional ByVal test As Boolean = False) As Boolean

            ' Returns True when the user already holds a slot or has just registered; False on a
            ' missing ini, no free slot, a cancelled prompt or any exception.
            Dim iniPath As String
            Dim licEntry As String
            Dim pos As Integer
            Dim licInfos() As String
            Dim tmpList() As String
            Dim compn As String
            Dim noOfLics As Integer
            Dim thRegUser As System.Threading.Thread
            Dim thSetVal As System.Threading.Thread
            Dim pgText As clsPbText
            Dim delay As Integer

            iniPath = getIniPath(True)

            Try
                If iniPath = "" Then
                    MsgBox("Ini kann nicht gefunden werden.")
                    Return False
                End If

                ' pos keeps the first slot (numbered from 1, keys "1.", "2.", …) that is empty or
                ' marked licIsFree; 0 means every slot is taken.
                pos = 0
                noOfLics = getNoOfLics()
                For z As Integer = 1 To noOfLics
                    licEntry = getIniVal(iniSektionLic, z & ".", "braverio.ini")
                    If licEntry = "" Or licEntry = licIsFree Then
                        If pos = 0 Then
                            pos = z
                        End If
                    End If
                Next

                ReDim tmpList(3)

                tmpList(0) = My.Computer.Name
                tmpList(1) = getCPU_ID()
                tmpList(2) = getMacAddress()

                ' The user name replaces the computer name, so the stored entry has the form
                ' "user;cpu;mac" and the match loop below compares user names only.
                tmpList(0) = getUserName()

                compn = tmpList(0) & ";" & tmpList(1) & ";" & tmpList(2)

                ' An entry matches only if it splits into exactly three fields and the first
                ' equals the current user name. A match returns True before any prompt, so a user
                ' who is already registered is never asked again and no slot is written.
                For z As Integer = 1 To noOfLics
                    licEntry = getIniVal(iniSektionLic, z & ".", "braverio.ini")
                    licInfos = Split(licEntry, ";")
                    If licInfos.Count = 3 Then
                        If tmpList(0) = licInfos(0) Then
                            Return True
                        End If

                    End If
                Next

                ' With no free slot the method returns False without a message.
                If pos > 0 Then

                    If MsgBox("Klicken Sie ""OK"" um sich für die Verwendung des SELDELOR-SELDARIO-Wegweisers zu registrieren.", _
                              MsgBoxStyle.OkCancel, "SELDELOR-SELDARIO-Wegweiser Anwenderregistrierung") = MsgBoxResult.Ok Then

                        pgText = New clsPbText
                        thRegUser = New System.Threading.Thread(AddressOf progBarAsThread)

                        delay = 7000
                        If Debugger.IsAttached Then delay = 3000

                        pgText.txtTitle = "SELDELOR-SELDARIO-Wegweiser Anwender registrieren"
                        pgText.txtText = "Lizenzeinträge aktualisieren"

                        pgText.txtFrom = "1"
                        pgText.txtTo = "2"

                        thRegUser.Start(pgText)
                        System.Threading.Thread.Sleep(delay)

                        thRegUser.Abort()

                        thSetVal = New System.Threading.Thread(AddressOf progBarAsThread)
                        pgText.txtText = "Anwender registrieren"
                        pgText.txtFrom = "2"
                        pgText.txtTo = "2"
                        thSetVal.Start(pgText)

                        If Not Debugger.IsAttached Then delay = 4000

                        System.Threading.Thread.Sleep(delay)
                        thSetVal.Abort()

                        MsgBox("Sie haben sich erfolgreich am SELDELOR-SELDARIO-Wegweiser registriert.")

                        ' The slot is written only after both waits and the success message.
                        ' Writing "user;cpu;mac" to slot pos is what lets the check above return
                        ' True on later calls.
                        setIniVal(iniSektionLic, pos & ".", compn, "braverio.ini")
                        AppGlobals.LicenseInfo.wwVersion = "lizenziert"
                        Return True

                    Else
                        Return False

                    End If

                Else
                    Return False

                End If

            Catch ex As Exception
                jvErr(ex, True, "", "", False, "0")
                Return False
            End Try

        End Function

        Public Shared Function getUserName() As String

            Try

                Dim erg As String = ""
                Dim pos As Integer

                pos = My.User.Name.IndexOf("\")
                If pos > 1 Then
                    erg = My.User.Name.Substring(pos + 1)
                Else
                    erg = My.User.Name
                End If

                Return erg

            Catch ex As Exception
                jvErr(ex, True, "", "", False, "0")
                Return ""
            End Try

        End Function


        Public Shared Function getCstKey() As String
            Dim key As String = ""
            Dim sb As New System.Text.StringBuilder(500)
            Dim strPath As String = Application.StartupPath
            Try

                ' StartupPath has no trailing backslash. Cutting after the last one yields its
                ' parent folder, and braverio.ini is read from there.
                Dim iLaenge As Integer = strPath.LastIndexOf("\") + 1
                strPath = strPath.Substring(0, iLaenge)

                ' The stored value is encrypted, so it is passed through
                ' clsVerschl.TextEntschluesseln before being returned; a missing entry reads as an
                ' empty string.
                GetPrivateProfileString("WEG_SELDARIO_LZN", "idCst", "", sb, sb.Capacity, strPath + "braverio.ini")

                key = sb.ToString()
                key = clsVerschl.TextEntschluesseln(key)

                Return key

            Catch ex As Exception
                jvErr(ex, True, "", "", False, "0")
                Return ""
            End Try
        End Function

        ''' <summary>
        ''' Reads LicKey from the same parent-folder braverio.ini as getCstKey and decrypts it;
        ''' setLicKey writes this entry and CmprLicKeyToIni compares against it.
        ''' </summary>
        Public Shared Function getLicKey() As String
            Dim key As String = ""
            Dim sb As New System.Text.StringBuilder(500)
            Dim strPath As String = Application.StartupPath
            Try

                Dim iLaenge As Integer = strPath.LastIndexOf("\") + 1
                strPath = strPath.Substring(0, iLaenge)


                GetPrivateProfileString("WEG_SELDARIO_LZN", "LicKey", "", sb, sb.Capacity, strPath + "braverio.ini")

                key = sb.ToString()
                key = clsVerschl.TextEntschluesseln(key)

                Return key

            Catch ex As Exception
                jvErr(ex, True, "", "", False, "0")
                Return ""
            End Try
        End Function
        ''' <summary>
        ''' returns the key version (2 digits, 3 digits if fullValue) from a license key
        ''' </summary>
        Public Shared Function getLicKeyVersion(ByVal licKey As String, Optional ByVal fullValue As Boolean = False) As Integer
            Dim keyVer As Integer = 0
            ' The version is read from the decoded key at index 10: two characters, or three with
            ' fullValue. There is no Try here, so a key that is too short or non-numeric there
            ' throws to the caller.
            licKey = DeCode(licKey)
            If Not fullValue Then
                keyVer = CInt(licKey.Substring(10, 2))
            Else
                keyVer = CInt(licKey.Substring(10, 3))
            End If
            Return keyVer
        End Function

        ''' <summary>
        ''' store license key in ini-file [WEG_SELDARIO_LZN] LicKey=%LicKey% in braverio.ini
        ''' </summary>
        Public Shared Function setLicKey(ByVal LicKey As String) As Boolean
            Dim strPath As String = Application.StartupPath
            Dim iLaenge As Integer = strPath.LastIndexOf("\") + 1
            strPath = strPath.Substring(0, iLaenge)
            ' Existence and write access are checked before the Try, so these failures show a
            ' message and return False without reaching jvErr.
            Dim objFileInfo As New System.IO.FileInfo(strPath.ToString + "braverio.ini")
            If (objFileInfo.Exists = False) Then
                MsgBox("Die Datei ""braverio.ini"" kann nicht gefunden werden")
                Return False
            End If

            If (objFileInfo.IsReadOnly = True) Then
                MsgBox("Sie haben kein Schreibrecht für ""braverio.ini"".")
                Return False
            End If

            Try


                ' The 16-character length rule applies to the plain key; encryption happens only
                ' after it passes.
                If (Len(LicKey.ToString) <> 16) Then
                    MsgBox("Der Lizenzschlüssel: " & LicKey & " ist nicht korrekt. Bitte wiederholen Sie die Eingabe.")
                    Return False
                End If


                LicKey = clsVerschl.TextVerschluesseln(LicKey)
                WritePrivateProfileString("WEG_SELDARIO_LZN", "LicKey", LicKey, strPath + "braverio.ini")

                Return True

            Catch ex As Exception
                jvErr(ex, True, "", "", False, "0")
                Return False
            End Try
        End Function

        Public Shared Function getLicKeyCuReg() As String
            Dim licKey As String = ""

            Try


                ' Reads the registry copy of the key under gCnstRegKey in the current-user hive
                ' and decrypts it, the counterpart of setLicKeyCuReg.
                licKey = getStringFromReg(gCnstRegKey, "LicKey", "CU")
                licKey = clsVerschl.TextEntschluesseln(licKey)

                Return licKey

            Catch ex As Exception
                jvErr(ex, True, "", "", False, "0")
                Return ""
            End Try
        End Function

        Public Shared Function setLicKeyCuReg(ByVal LicKey As String) As Boolean
            Dim success As Boolean = False
            Try

                ' Encrypts with the same routine as setLicKey, so the registry and ini copies hold
                ' the same encrypted form of a key.
                LicKey = clsVerschl.TextVerschluesseln(LicKey)

                If clsRegistry.setKeyAndVal(gCnstRegKey, "LicKey", LicKey, "CU") Then
                    success = True
                End If

                Return success

            Catch ex As Exception
                jvErr(ex, True, "", "", False, "0")
                Return False
            End Try
        End Function

        ''' <summary>
        ''' returns True if license matches to key
        ''' </summary>
        Public Shared Function CmprLicKeyToIni(ByVal LicKey As String) As Boolean

            Dim sameKey As Boolean = False
            Dim cmp As Boolean = False

            Try

                ' getLicKey is called twice, so the ini is read and decrypted twice. An empty
                ' stored key never matches, even when LicKey is also empty.
                If getLicKey.Length > 0 Then

                    If LicKey = getLicKey() Then

                        sameKey = True
                    End If
                End If

                cmp = sameKey
                Return cmp

            Catch ex As Exception
                jvErr(ex, True, "", "", False, "0")
                Return False
            End Try
        End Function

    End Class
    Public Class clsAms
        Public Shared Function getAmsNr() As String
            ' Under a debugger a fixed sample number is returned in place of the saved appAmsNr
            ' setting.
            If Debugger.IsAttached Then
                Return "12345-11.15-bgbau\12"
            Else
                Return My.Settings.appAmsNr.Trim
            End If
        End Function

        Public Shared Function setAmsNr(ByVal amsNr As String) As Boolean
            Dim erg As Boolean = False

            ' An empty number is saved without validation, which clears the setting; any other
            ' value is saved only if checkAmsNr accepts it.
            If amsNr = "" Then
                psbSetAppSettings("appAmsNr", amsNr, True)
                erg = True

            Else
                If checkAmsNr(amsNr) Then
                    psbSetAppSettings("appAmsNr", amsNr, True)
                    erg = True
                End If

            End If

            Return erg
        End Function

        ''' <summary>
        ''' The expected layout is "NNNNN-MM.YY-BGBAU\xx", 20 characters, e.g.
        ''' "12345-11.15-bgbau\12". Separators must sit at indices 5, 8, 11 and 17, the month must
        ''' be 1–12 and the year 12–50. The letters may be any case, and the last two characters are
        ''' not checked.
        ''' </summary>
        Public Shared Function checkAmsNr(ByVal amsNr As String, Optional ByVal silent As Boolean = True, Optional ByVal bDatum As Boolean = False) As Boolean
            Dim erg As Boolean = True
            Dim monDiff As Integer

            If amsNr.Length <> 20 Then
                erg = False
            End If

            If erg Then
                If Not amsNr.Substring(5, 1) = "-" Then
                    erg = False
                End If
            End If

            If erg Then
                If Not amsNr.Substring(8, 1) = "." Then
                    erg = False
                End If
            End If

            If erg Then
                If Not amsNr.Substring(11, 1) = "-" Then
                    erg = False
                End If
            End If

            If erg Then
                If Not amsNr.Substring(17, 1) = "\" Then
                    erg = False
                End If
            End If

            If erg Then
                If Not IsNumeric(amsNr.Substring(0, 5)) Then
                    erg = False
                End If
            End If

            If erg Then
                If Not IsNumeric(amsNr.Substring(6, 2)) Then
                    erg = False
                End If
            End If

            If erg Then
                If CDbl(amsNr.Substring(6, 2)) < 1 Or CDbl(amsNr.Substring(6, 2)) > 12 Then
                    erg = False
                End If
            End If

            If erg Then
                If Not IsNumeric(amsNr.Substring(9, 2)) Then
                    erg = False
                End If
            End If

            If erg Then
                If CDbl(amsNr.Substring(9, 2)) < 12 Or CDbl(amsNr.Substring(9, 2)) > 50 Then
                    erg = False
                End If
            End If

            If erg Then
                If amsNr.Substring(12, 5).ToUpper <> "BGBAU" Then
                    erg = False
                End If
            End If

            ' checkAmsDate is called silently, so only this method's messages appear. monDiff is 0
            ' or negative for an issue month in the past.
            If erg Then
                monDiff = checkAmsDate(amsNr, True)

                ' Accepted range is -39 to 0 months. Offsets -37 to -39 still pass but warn.
                ' Example: monDiff -38 gives aMo = 1 and the message reports 3 - 1 = 2 months
                ' since expiry.
                If monDiff > 0 Or monDiff < -39 Then
                    erg = False
                    If Not silent Then
                        MsgBox("Die Durch die Bescheinigungsnummer abgedeckte Gültigkeitsdauer ist abgelaufen oder fehlerhaft", MsgBoxStyle.Information, "AMS SELDARIO Bescheinigungsnummer")
                    End If

                ElseIf monDiff < -36 Then
                    Dim aMo As Integer = 39 + monDiff
                    If Not silent Then
                        MsgBox("Die Gültigkeitsdauer der angegebenen Bescheinigungsnummer ist seit " & 3 - aMo & " Monat(en) abgelaufen. Drei Monate nach Ablauf werden keine AMS Logos mehr auf Ihren Dokumenten angezeigt.", MsgBoxStyle.Information, "AMS SELDARIO Bescheinigungsnummer")
                    End If

                Else
                    If Not silent Then
                        MsgBox("Die Bescheinigungsnummer ist korrekt", MsgBoxStyle.Information, "AMS SELDARIO Bescheinigungsnummer")
                    End If
                End If
            Else
                If Not silent Then
                    MsgBox("Die angegebene Bescheinigungsnummer ist syntaktisch nicht korrekt, bitte überprüfen Sie ihre Angaben.", MsgBoxStyle.Information, "AMS SELDARIO Bescheinigungsnummer")
                End If
            End If


            Return erg
        End Function

        Public Shared Function checkAmsDate(ByVal amsNr As String, Optional ByVal silent As Boolean = True) As Integer
            Dim monDiff As Integer = 0
            Dim startDat As Date


            ' lesen Ausstell-Datum aus AMS-Nummer
            startDat = CDate("01." & amsNr.Substring(6, 2) & "." & amsNr.Substring(9, 2))
            ' The date is built as "01.MM.YY" and parsed by CDate with the current culture, so
            ' day.month.year order is assumed. DateDiff counts month boundaries from today to the
            ' issue month, e.g. an issue month 37 months back gives -37.
            monDiff = CShort(DateDiff(DateInterval.Month, Today, startDat))

            ' The same thresholds and warnings as in checkAmsNr, shown only when silent is False;
            ' the offset is returned in every case.
            Select Case monDiff
                Case Is > 0, Is < -39
                    If Not silent Then
                        MsgBox("Die Durch die Bescheinigungsnummer abgedeckte Gültigkeitsdauer ist abgelaufen oder fehlerhaft", MsgBoxStyle.Information, "AMS SELDARIO Bescheinigungsnummer")
                    End If

                Case Is < -36
                    Dim aMo As Integer = 39 + monDiff
                    If Not silent Then
                        MsgBox("Die Gültigkeitsdauer der angegebenen Bescheinigungsnummer ist seit " & 3 - aMo & " Monat(en) abgelaufen. Drei Monate nach Ablauf werden keine AMS Logos mehr auf Ihren Dokumenten angezeigt.", MsgBoxStyle.Information, "AMS SELDARIO Bescheinigungsnummer")
                    End If

            End Select

            Return monDiff
        End Function

    End Class

    ''' <summary>
    ''' Members without explicit values run 0 to 3 in declared order, so Nix is the default 0.
    ''' </summary>
    Public Enum EnumDarstellungZeiteinheit
        Nix
        Monate
        KW
        Tage
    End Enum

    ''' <summary>
    ''' Values are fixed explicitly, so stored or compared integers keep their meaning if members
    ''' are reordered.
    ''' </summary>
    Public Enum Zustand
        Alle = 0
        Aktiv = 1
        Passiv = 2
        Raus = 3
    End Enum

End Module
