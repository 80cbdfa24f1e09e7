' Loads the SQL Server connection values and license data into the shared SQLWerte fields, checks
' folder rights and reports problems to the user. holeSqlWerte must run first. It fills the exCfg
' and ini fields and the usrCanWrite and usrCanRead result strings, and gibRechteMeldung later
' turns those into message boxes. getSqlBcpDir and getSqlBcpDirFromSysInfo both open the master
' database and derive a folder path from the first row of sys.configurations.
Partial Public Class SQLWerte

    ''' <summary>
    ''' sql-Server aus exe.Config bzw. Braverio.Ini abfragen
    ''' </summary>
    ''' <returns>false im Fehlerfall</returns>
    Public Shared Function holeSqlWerte() As Boolean
        Dim blRet As Boolean = False

        Try
            ' The exe.config is read first. The ini file and the rights checks run only if that
            ' call returned True, which needs the config file to exist. Otherwise the usr fields
            ' keep their earlier values.
            blRet = clsExeConfig.fuelleSqlWerteAusExCfg()
            If blRet Then blRet = clsBraverioIni.fuelleSqlWerteAusIni()

            If blRet Then
                ' Needs iniPath, which fuelleSqlWerteAusIni has just set. An empty iniPath makes
                ' this call return csCHKOKX without probing anything.
                usrCanWrite = clsBraverioIni.chkUsrCanWriteWwDaten(4) '4: Bis dahin waere Pfad vorhanden
                usrCanRead = clsBraverioIni.chkUsrCanReadBgSeldarioWeg()
            End If

            'Testvorgaben setzen
            If Diagnostics.Debugger.IsAttached Or System.Windows.Forms.Application.StartupPath.ToUpper.Contains(gsComStd & My.Application.Info.Version.Major & gsComStd) Then
                If blRet Then
                    If My.Computer.Name.ToString = gsUSSte Then
                        exCfgSqlInstServername = gsLclSte & My.Application.Info.Version.Major
                        exCfgSqlInstDataPath = gsPooSte & My.Application.Info.Version.Major & gsPooSte1
                        exCfgSqlInstAnmeldename = gsSaUser
                        exCfgSqlInstKennwort = gsSaPswd
                    ElseIf My.Computer.Name.ToString = gsUSQsy Then
                        exCfgSqlInstServername = gsLclQsy
                        exCfgSqlInstDataPath = gsPooQsy
                        exCfgSqlInstAnmeldename = gsSaUser
                        exCfgSqlInstKennwort = gsSaPswd
                    End If
                End If
            End If
            ' A one-time erase: the flag is reset and saved, so the exe.config values are cleared only once.
            If My.Settings.gSqlExeConfigEraseValues Then
                exCfgSqlInstServername = ""
                exCfgSqlInstDataPath = ""
                exCfgSqlInstAnmeldename = ""
                exCfgSqlInstKennwort = ""
                If My.Settings.gSqlExeConfigEraseValues Then
                    My.Settings.gSqlExeConfigEraseValues = False
                    My.Settings.Save()
                End If

            End If
            ' Unlike the block above, this erase drops the license values but keeps iniPath,
            ' iniExt and iniWrtbl, so gibRechteMeldung still sees the ini file state. Both erase
            ' blocks run even when blRet is False.
            If My.Settings.gSqlIniEraseValues Then
                iniKD = ""
                iniLcKeyCrp = ""
                iniLcKey = ""
                iniLcKeyKD = ""
                iniLcKeyAmt = 0
                iniLcKeyVer = ""
                My.Settings.gSqlIniEraseValues = False
                My.Settings.Save()
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False)
        End Try
        Return blRet
    End Function

    ''' <summary>
    ''' Returns the description from the first row of sys.configurations in master with a trailing
    ''' backslash added. A null or empty description gives "Data Dirs\", and an exception gives
    ''' "Fehler: " plus its message. Example: description "X" gives "X\".
    ''' </summary>
    Public Shared Function getSqlBcpDirFromSysInfo() As String
        Dim strRet As String = ""
        Try
            Dim sqlCon As New DatenbankVerbindung("master")
            sqlCon.Verbinden("", "", False, True, True)
            Dim sqlTbl As New DBDaten(sqlCon)
            sqlTbl.HoleDaten("sys.configurations", True, False)
            If Not sqlTbl.Tabelle.Columns.Contains("description") Then
                strRet = "Diese Information ist erst ab Windows 10, Build 1809a oder Windows Server 2019 verfügbar."
            End If
            If Not strRet.StartsWith("6") Then
                If Not sqlTbl.Tabelle.Rows(0)("description") Is DBNull.Value Then
                    If Not sqlTbl.Tabelle.Rows(0)("description").ToString = "" Then
                        strRet = sqlTbl.Tabelle.Rows(0)("description").ToString
                    Else
                        strRet = "Data Dirs"
                    End If
                Else
                    strRet = "Data Dirs"
                End If
            End If
            ' A result starting with "6" is replaced by what getSqlBcpDir returns, and that
            ' function itself ends by calling this one again.
            If Not strRet.StartsWith("6") Then
                If Not strRet.EndsWith("\") Then
                    strRet = strRet & "\"
                End If
            Else
                strRet = getSqlBcpDir()
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", True)
            strRet = "Fehler: " & ex.Message.ToString
        End Try
        Return strRet
    End Function
    ''' <summary>
    ''' Pfad des SQLServer-bcp.exe liefern
    ''' </summary>
    ''' <returns>bei Fehler: "" (selbes Verzeichnis)</returns>
    Public Shared Function getSqlBcpDir() As String
        Dim strRet As String = ""
        Dim strT4Bc As String
        ' This read happens before the Try, so a missing or unreadable file raises to the caller
        ' instead of producing "". Its text is run as the second of the SQL commands below.
        strT4Bc = System.IO.File.ReadAllText(System.Windows.Forms.Application.StartupPath & gsMacCh)

        Try
            If exCfgSqlInstDataPath.Contains(":") Then
                Dim strSqlBDr_Rpl As String = exCfgSqlInstDataPath.Replace(":", "$")
                strRet = strSqlBDr_Rpl
            End If
            Dim sqlCon As New DatenbankVerbindung("master")
            Dim sqlTbl As New DBDaten(sqlCon)
            Dim strCrTbl As String = gsCsCrVB
            sqlCon.Verbinden("", "", False, True, True)
            Dim sqlTb4 As New DBDaten(sqlCon)

            ' Three commands run in this order on the master connection: gsCsCrVB, then the file
            ' text, then gsCsSlVB on a second DBDaten. Any failure is logged and the result
            ' becomes "".
            sqlTbl.pfcSqlCmd(strCrTbl, False)
            sqlTbl.pfcSqlCmd(strT4Bc, False)
            sqlTb4.pfcSqlCmd(gsCsSlVB, False)
            strRet = getSqlBcpDirFromSysInfo()
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", True)
            strRet = ""
        End Try

        Return strRet
    End Function
    ''' <summary>
    ''' Shows a message for the first failing check and returns False. The checks run in order: ini
    ''' file state, read rights from usrCanRead, then write rights from usrCanWrite.
    ''' </summary>
    Public Shared Function gibRechteMeldung() As Boolean
        Dim blRet As Boolean = True

        Try
            If Not iniWrtbl Then
                If Not iniExt Then
                    MsgBox("braverio.ini existiert nicht oder ist beschädigt. Verzeichnis " & iniPath & eyeKomIni)
                    blRet = False
                Else
                    MsgBox("braverio.ini ist Read Only. Bitte Read Only Attribut löschen. Verzeichnis " & iniPath & eyeKomIni)
                    blRet = False
                End If
            End If
            If blRet Then
                If Not usrCanRead.StartsWith(gsChckd) Then
                    ' Substring(3) drops the first three characters of the result string, so only
                    ' the text after its prefix is shown.
                    MsgBox(usrCanRead.Substring(3) & chckd)
                    blRet = False
                End If
            End If
            If blRet Then
                If Not usrCanWrite.StartsWith(csWRTOK) Then
                    ' For a write result not starting with csWRTOK, the first character picks the
                    ' message; any other first character shows none. In every case the final
                    ' Yes/No answer decides the return value.
                    Select Case usrCanWrite.Substring(0, 1)
                        Case csCHKERR
                            MsgBox(usrCanWrite.Substring(3), MsgBoxStyle.Information, sktitle)
                        Case gsChckd
                            MsgBox(csCHKEMS1 & usrCanWrite.Substring(3) & csCHKEMS2, MsgBoxStyle.Information, sktitle)
                    End Select
                    If MsgBox(csCHKEML1, MsgBoxStyle.YesNo, csCHKEML2) = MsgBoxResult.Yes Then
                        blRet = True
                    Else
                        blRet = False
                    End If
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False)
        End Try
        Return blRet
    End Function
End Class
