' Holds module-level startup and upgrade routines that work on the Windows registry and on SQL
' Server databases through the DBDaten wrapper and the shared connection globals. lastDbFromReg
' contains a search of current-user registry keys for a last-used database path, which it maps
' into the Daten folder of the installation path stored under the machine key.
' DatbauundTemplatenach17 and Servicepack3Update read the Version column of SysInfo and, when it
' is older than their target, rebuild databases or replace tables from SQL script files under
' Vorlagen\Skripte. Both upgrade routines reuse and reconnect the globals DATBAUSQLNEU, dbVbRights
' and AppGlobals.FDB, so those connections must exist before either is called. psbAppTracker keeps
' a per-name counter in tblAppTracker while gTrack is set.
Imports System.IO
Imports System.Threading
Imports lorreVel

Partial Module ModGlobal

''' <summary>
''' When True, psbAppTracker tries to create tblAppTracker if selecting from it fails.
''' </summary>
Public gJvDebug As Boolean

' gCnstRegKey is declared in ModGlobal.vb (one module, one key): Public Const gCnstRegKey = "Software\TorreVo\TBG-Wegweiser\20170101"

Public gTrack As Boolean

    ''' <summary>
    ''' Result is a database file path or the empty string. Every exception inside the Try, such as
    ''' a missing machine key or a missing DataPath value, also ends as the empty string through the
    ''' Catch.
    ''' </summary>
    Public Function lastDbFromReg() As String
        Dim cRegSoftJv As Microsoft.Win32.RegistryKey
        Dim appRegSoftJv As Microsoft.Win32.RegistryKey
        Dim fi As IO.FileInfo
        Dim i As Integer
        Dim path As String
        Dim AppRegPfad As String
        Dim cRegPfad As String
        Dim retVal As String = ""
        Dim appRegVal As String = ""
        Dim regCntVal As String = ""
        Dim installationspfad As String = ""
        Dim oldVr As String

        ' Cuts gCnstRegKey back to its parent key, keeping the trailing backslash, so sibling keys
        ' can be built by appending. Example with the key "A\B\C": LastIndexOf gives 3, Remove(4,
        ' 5 - 3 - 1) drops one character and leaves "A\B\".
        AppRegPfad = gCnstRegKey.Remove(gCnstRegKey.LastIndexOf("\") + 1, Len(gCnstRegKey) - gCnstRegKey.LastIndexOf("\") - 1)
        ' Opened read-only; the same variable is reused further down for the machine key of
        ' version "10.0".
        appRegSoftJv = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(gCnstRegKey, False)
        If 1 Then  'Das hat nach der Einspielung mit dem letzten ZimHelper der alten 16.6 Version bei einem Kunden nicht funktioniert: Der Eintrag stand zwar in der Registry, wurde aber nicht erkannt!

            'Das MachineKey reicht nicht: Pfad nach neuer Version: Kein Eintrag
            Return retVal
        End If
        Try
            ' If the machine key or its DataPath value is absent, ToString on Nothing throws and
            ' the Catch returns the empty string.
            installationspfad = appRegSoftJv.GetValue("DataPath").ToString
            ' The current-user key for gCnstRegKey is checked first; each of the following
            ' fallbacks runs only while retVal is still empty.
            cRegSoftJv = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(gCnstRegKey, True)
            retVal = findFDBbyKey(cRegSoftJv)

            'Der nächste Test ist, ob eine Reg von 2016 existiert. Das muss er aber der Lesbarkeit wegen asl erstes machen
            'Wenn letzte verwendete Version < 2016, standard Pfad und dirInfo(None) herrschen
            If retVal = "" Then
                cRegSoftJv = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(AppRegPfad & "20160101", False)
                retVal = findFDBbyKey(cRegSoftJv)
            End If
            'Der nächste Test ist, ob eine Reg von 2014 existiert
            'Wenn letzte verwendete Version < 2014, standard Pfad und dirInfo(None) herrschen
            If retVal = "" Then
                cRegSoftJv = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(AppRegPfad & "20140101", False)
                retVal = findFDBbyKey(cRegSoftJv)
            End If
            'Der nächste Test ist, ob eine Reg von 2012 existiert
            'Wenn letzte verwendete Version < 2012, standard Pfad und dirInfo(None) herrschen
            If retVal = "" Then
                cRegSoftJv = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(AppRegPfad & "20120601", False)
                retVal = findFDBbyKey(cRegSoftJv)
            End If
            If retVal = "" Then
                'Der nächste Test ist, ob seit 2012 schon eine Hauptversion veröffentlicht wurde
                For i = 11 To 8 Step -1
                    ' Builds parent & "11.0", then "10.0", "9.0" and "8.0"; newer numbers are
                    ' probed first and the loop stops at the first key that yields a path.
                    path = AppRegPfad & i.ToString & ".0"
                    cRegSoftJv = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(path, False)
                    retVal = findFDBbyKey(cRegSoftJv)
                    If retVal <> "" Then Exit For
                Next
            End If
            ' cRegSoftJv here is the key from the last probe, which is the "8.0" key when the loop
            ' ran through. So the notice about moved folders appears only when that key exists and
            ' the machine key "10.0" carries Umzug = "1".
            If retVal = "" AndAlso cRegSoftJv IsNot Nothing Then
                oldVr = AppRegPfad & "10.0"
                appRegSoftJv = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(oldVr, False)
                If appRegSoftJv IsNot Nothing Then
                    ' A missing Umzug value is treated as an empty string, which never equals "1",
                    ' so no message is shown.
                    If (appRegSoftJv.GetValue("Umzug") Is Nothing) Then
                        regCntVal = ""
                    Else
                        regCntVal = appRegSoftJv.GetValue("Umzug").ToString
                    End If
                    If String.Equals(regCntVal, "1") Then
                        MsgBox("Die im Ordner ""Öffentlich\Öffentliche Dokumente\Wegweiser"" liegenden Verzeichnisse ""Daten"" und ""Dokumente"" wurden bei der Installation der aktuellen Version in das Programmverzeichnis verschoben! Sie finden sie jetzt unter:" & vbCrLf & """" & installationspfad & """", MsgBoxStyle.Information, "Hinweis")
                    End If
                End If
            End If
            If retVal <> "" Then
                ' Takes the file name after the last backslash and rebuilds it under the
                ' installation's Daten folder. Example: retVal "X:\dir\file.fdb" gives end_ = 6
                ' and Right(retVal, 15 - 6 - 1) = "file.fdb"; with installationspfad "C:\App" that
                ' becomes "C:\App\Daten\file.fdb".
                Dim end_ As Integer = retVal.LastIndexOf("\")
                If end_ >= 0 Then
                    appRegVal = Right(retVal, Len(retVal) - end_ - 1)
                    If appRegVal <> "" Then
                        ' Adds the separator only when DataPath lacks a trailing backslash, so
                        ' both "C:\App" and "C:\App\" give one backslash before Daten.
                        If installationspfad.EndsWith("\") Then
                            appRegVal = installationspfad & "Daten\" & appRegVal
                        Else
                            appRegVal = installationspfad & "\Daten\" & appRegVal
                        End If
                        ' The relocated file wins when it exists; otherwise the original stored
                        ' path is kept if that file exists, and the result is cleared when neither
                        ' does.
                        fi = New IO.FileInfo(appRegVal)
                        If Not fi.Exists Then
                            fi = New IO.FileInfo(retVal)
                            If Not fi.Exists Then
                                retVal = ""
                            End If
                        Else
                            retVal = appRegVal
                        End If
                    End If
                Else
                    ' A stored value without any backslash is checked as a plain relative file
                    ' name and cleared if no such file exists.
                    fi = New IO.FileInfo(retVal)
                    If Not fi.Exists Then
                        retVal = ""
                    End If
                End If
            End If
            Return retVal

#Disable Warning BC42105 ' Funktion beendet Funktion ohne zurückzugeben
        Catch ex As Exception
            Return ""
        Finally
            ' Runs on every exit from the Try, both after Return retVal and after the Catch.
            GC.Collect()
        End Try
#Enable Warning BC42105 ' Funktion beendet Funktion ohne zurückzugeben
    End Function

    Public Sub lastDBToReg()
        Dim appRegSoftJv As Microsoft.Win32.RegistryKey
        Exit Sub
#Disable Warning BC42353 ' Dieser Code kann nie ausgeführt werden, da die Anweisung vor dem Aussteigen/die Anweisung vor dem Aussteiger niemals ausgeführt wird.
        Try
#Enable Warning BC42353 ' Dieser Code kann nie ausgeführt werden, da die Anweisung vor dem Aussteigen/die Anweisung vor dem Aussteiger niemals ausgeführt wird.
            appRegSoftJv = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(gCnstRegKey, True)
            ' OpenSubKey returns Nothing when the key does not exist; CreateSubKey then creates it
            ' and returns it opened for writing, so SetValue can store the first entry of
            ' gLetzteDatenbanken under LetzteDB.
            If appRegSoftJv Is Nothing Then
                appRegSoftJv = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(gCnstRegKey)
            End If
            appRegSoftJv.SetValue("LetzteDB", gLetzteDatenbanken(0).ToString)
            appRegSoftJv.Close()
#Disable Warning BC42105 ' Funktion beendet Funktion ohne zurückzugeben
        Catch ex As Exception
        End Try
#Enable Warning BC42105 ' Funktion beendet Funktion ohne zurückzugeben
    End Sub

    ''' <summary>
    ''' Returns True when the stored major version is already 17 or higher, or when the rebuild and
    ''' the Testallesda check succeed. It returns False on any exception and on a failed check.
    ''' </summary>
    Public Function DatbauundTemplatenach17() As Boolean
        Dim Skript As String
        Dim Skript2 As String
        Dim Skript3 As String
        Dim Meldung As String
        Dim Versionsstring() As String
        Dim Pfad() As String
        Dim Versionsinfo As DBDaten
        Dim STrukturBeschaedigt As Boolean
        Dim DbVerbindung As DatenbankVerbindung
        Dim c As Integer
        Dim Pfadname As String
        Dim ServerMDF As String
        Dim status As String
        Dim cInfo As clsPbText
        Dim Verbund As String
        Dim Server2Info As DBDaten

        Try
            Versionsinfo = New DBDaten(DATBAUSQLNEU)
            STrukturBeschaedigt = True
            Meldung = vbCrLf & "Bei der Aktualisierung der Datenbank für Version 17 ist ein Fehler aufgetreten." & vbCrLf & "Bitte Starten Sie den Wegweiser neu." & vbCrLf & "Wenn der Fehler weiterhin auftreten sollte, wenden Sie sich bitte an unsere Hotline."
            Versionsinfo.HoleDaten("Select * from SysInfo", True, False)
            ' Splits the SysInfo version on dots, e.g. "16.3.6" gives "16", "3", "6". If SysInfo
            ' has no rows, Rows(0) throws and the Catch returns False.
            Versionsstring = Split(Versionsinfo.Tabelle.Rows(0).Item("Version").ToString, ".")
            Skript3 = Application.StartupPath & "\Vorlagen\Skripte\"
            If CInt(Versionsstring(0)) < 17 Then
                Dim test As New DBDaten(dbVbRights)
                If DATBAUSQLNEU.IstVerbunden Then
                    ' DATBAUSQLNEU is disconnected before the DROP DATABASE statements, since SQL
                    ' Server refuses to drop a database that an open session is using.
                    DATBAUSQLNEU.Trennen()
                End If
                ' The results of the three drops are not checked, so databases that are already
                ' gone do not stop the rebuild.
                test.pfcSqlCmd("Drop Database Datbau16", False)
                test.pfcSqlCmd("Drop Database db16Template", False)
                test.pfcSqlCmd("Drop Database db16TemplateOhneAuto", False)
                Dim progInfo As New clsPbText
                DbVerbindung = New DatenbankVerbindung("SQL")
                Dim master As New DBDaten(DbVerbindung)
                Skript3 = Application.StartupPath & "\Vorlagen\Skripte\"
                ' A fresh SQL connection to master is used for reading server paths and for the
                ' three install routines.
                DbVerbindung.Verbinden("master", "", False, True, True)
                master.HoleDaten("Select * from Sysdatabases", True, False)
                ' Keeps only the folder of the first sysdatabases row's file name. Example:
                ' "C:\SQL\MSSQL\DATA\master.mdf" becomes "C:\SQL\MSSQL\DATA\". Servicepack3Update
                ' substitutes this stored path into its scripts.
                ServerMDF = master.Tabelle.Rows(0).Item("filename").ToString
                c = ServerMDF.LastIndexOf("\")
                ServerMDF = ServerMDF.Substring(0, c + 1)
                SQLWerte.exCfgSqlInstDataPath = ServerMDF
                ' Rebuilds the path without its last folder and adds Backup. Example: splitting
                ' "C:\SQL\MSSQL\DATA\" gives 5 parts, the loop adds parts 1 and 2, and the result
                ' is "C:\SQL\MSSQL\Backup".
                Pfad = Split(ServerMDF, "\")
                Pfadname = Pfad(0)
                For c = 1 To Pfad.Length - 3
                    Pfadname = Pfadname & "\" & Pfad(c)
                Next c
                Pfadname = Pfadname & "\Backup"
                progInfo.txtText = "Datbau neu anlegen"
                ' The three installs run one after another on the same connection and script
                ' folder, with a one-second pause between them and a status text set on progInfo
                ' before each.
                frmSqlServerAuswahl.Datbauinstall(DbVerbindung, progInfo, Skript3)
                Thread.Sleep(1000)
                progInfo.txtText = "Template neu anlegen"
                frmSqlServerAuswahl.Templateinstall(DbVerbindung, progInfo, Skript3)
                Thread.Sleep(1000)
                progInfo.txtText = "Templateohne neu anlegen"
                frmSqlServerAuswahl.TemplateOhneInstall(DbVerbindung, progInfo, Skript3)
                status = ""
                ' The three connections are closed only when AppGlobals.FDB exists.
                If Not AppGlobals.FDB Is Nothing Then
                    If AppGlobals.FDB.IstVerbunden Then AppGlobals.FDB.Trennen()
                    If DATBAUNEU.IstVerbunden Then DATBAUNEU.Trennen()
                    If dbVbRights.IstVerbunden Then dbVbRights.Trennen()
                End If
                ' Connects to the database named after the running application's major version,
                ' e.g. "Datbau17" for major 17, and makes DATBAUNEU refer to that connection
                ' object.
                DATBAUSQLNEU.Verbinden("Datbau" & My.Application.Info.Version.Major, "", False, True, True)
                DATBAUNEU = DATBAUSQLNEU
                dbVbRights.Verbinden("wwRechte", "", False, True, True)
                ' From here on AppGlobals.FDB refers to SQLDatenbank. That is the object
                ' disconnected after a successful check.
                AppGlobals.FDB = SQLDatenbank
                ' On failure, status names the database that did not pass the check.
                ' Datenbankenlöschen is called with True only when that database is wwRechte.
                If Not frmSqlServerAuswahl.Testallesda(status) Then
                    If status = "wwRechte" Then
                        frmSqlServerAuswahl.Datenbankenlöschen(True)
                    Else
                        frmSqlServerAuswahl.Datenbankenlöschen(False)
                    End If
                    Verbund = "Das Installieren der Datenbank '" & status & "' war fehlerhaft."
                    Verbund &= " Sie können die Installation noch einmal probieren mit ""Server verbinden""."
                    MsgBox(Verbund, MsgBoxStyle.Information, "Hinweis")
                    ' Leaves with the Boolean default, so the caller gets False after the message.
                    Exit Function
                End If
                AppGlobals.FDB.Trennen()
                ' The rights database connection is reopened if it is no longer connected, so
                ' dbVbRights is connected after a successful run.
                If Not dbVbRights.IstVerbunden Then dbVbRights.Verbinden("wwRechte", "", False, True, True)
                MsgBox("Sie haben den Wegweiser-Server erfolgreich auf Version 17 geändert """ & SQLWerte.exCfgSqlInstServername & """ verbunden." & vbCrLf & vbCrLf & "Die Einrichtung der Datenbankanbindung ist damit abgeschlossen.", MsgBoxStyle.Information, "Server verbinden")
            End If
            Return True

#Disable Warning BC42105 ' Funktion beendet Funktion ohne zurückzugeben
        Catch ex As Exception
            Return False
        End Try
#Enable Warning BC42105 ' Funktion beendet Funktion ohne zurückzugeben
    End Function

    ''' <summary>
    ''' Returns the step flag on normal completion. An exception caught by the inner handler is
    ''' logged, and the function then returns False. The Finally resets dlg's cursor on every exit,
    ''' so dlg must not be Nothing.
    ''' </summary>
    Public Function Servicepack3Update(dlg As Form) As Boolean
        Try
            Dim Skript As String
            Dim Skript2 As String
            Dim Skript3 As String
            Dim Meldung As String
            Dim Versionsstring() As String
            Dim Pfad() As String
            Dim Versionsinfo As DBDaten
            Dim STrukturBeschaedigt As Boolean
            Dim Sql As String
            Dim Tabelle As String
            Dim Spalte As String
            Dim Standard As DBDaten
            Dim Loeschen As DBDaten
            Dim Namefuelder() As String
            Dim c As Integer
            Dim d As Integer
            Dim e As Integer
            Dim f As Integer
            Dim g As Integer
            Dim h As Integer
            Dim i As Integer
            Dim j As Integer
            Dim k As Integer
            Dim l As Integer
            Dim Pfadname As String
            Dim ServerMDF As String
            Dim DbVerbindung As DatenbankVerbindung
            Dim cInfo As clsPbText

            Try
                Versionsinfo = New DBDaten(DATBAUSQLNEU)
                ' Despite its name this works as a success flag: it starts True, is set False at
                ' the first failing step, and each later step runs only while it is still True.
                ' Its final value is returned.
                STrukturBeschaedigt = True
                Meldung = vbCrLf & "Bei der Aktualisierung der Datenbank für das Servicepack 16.3 ist ein Fehler aufgetreten." & vbCrLf & "Bitte Starten Sie den Wegweiser neu." & vbCrLf & "Wenn der Fehler weiterhin auftreten sollte, wenden Sie sich bitte an unsere Hotline."
                Versionsinfo.HoleDaten("Select * from SysInfo", True, False)
                Versionsstring = Split(Versionsinfo.Tabelle.Rows(0).Item("Version").ToString, ".")
                Skript3 = Application.StartupPath & "\Vorlagen\Skripte\"
                ' Runs only for major 16 with minor below 3, e.g. "16.2.1". Both sides of the
                ' non-short-circuit And are evaluated, so a version without a dot throws on
                ' element 1 and goes to the Catch.
                If CInt(Versionsstring(1)) < 3 And CInt(Versionsstring(0)) = 16 Then
                    MsgBox("Das Servicepack 16.3 beinhaltet umfangreiche Aktualisierungen der Datenbank die jetzt durchgeführt werden. Bitte haben Sie etwas Geduld.", MsgBoxStyle.Information, "Hinweis")
                    ' Adding a NOT NULL column with DEFAULT 0 fills existing users with 0. SQL
                    ' Server also creates a default constraint with a generated name, which the
                    ' next steps look up by the column name and replace.
                    Sql = "ALTER TABLE tblUsr ADD setPw bit Default 0 NOT NULL"
                    If dbVbRights.IstVerbunden Then
                        Dim db As New DBDaten(dbVbRights)
                        If Not db.pfcSqlCmd(Sql, False) Then STrukturBeschaedigt = False
                        Dim varName As String = ""
                        Dim SqlDfltCns As New DBDaten(dbVbRights)
                        Sql = "select * from dbo.sysobjects  where name like '%setPw%' and xtype = 'D'"
                        SqlDfltCns.HoleDaten(Sql, True, False)
                        ' No matching default constraint counts as a failure, and it also keeps
                        ' Rows(0) below from being read on an empty table.
                        If SqlDfltCns.AnzahlZeilen = 0 Then
                            STrukturBeschaedigt = False
                        End If
                        If STrukturBeschaedigt = True Then
                            varName = CStr(SqlDfltCns.Tabelle.Rows(0).Item("name"))
                            ' Doubling any closing bracket keeps the constraint name valid inside
                            ' the bracket-quoted identifier.
                            Sql = "Alter Table tblUsr DROP CONSTRAINT [" & Replace(varName, "]", "]]") & "]"
                            If Not db.pfcSqlCmd(Sql, False) Then STrukturBeschaedigt = False
                        End If
                        If STrukturBeschaedigt = True Then
                            ' After the swap, new users get setPw = 1 while the rows that existed
                            ' before keep 0.
                            Sql = "ALTER TABLE dbo.tblUsr ADD CONSTRAINT DF_tblUsr_setPw DEFAULT 1 FOR setPw"
                            If Not db.pfcSqlCmd(Sql, False) Then STrukturBeschaedigt = False
                        End If
                    Else
                        ' Without a connected rights database no table step runs, and the function
                        ' ends with the error message and False.
                        STrukturBeschaedigt = False
                    End If
                    If STrukturBeschaedigt = True Then
                        ' The result of the drop is ignored so a missing table does not block
                        ' recreating it from the script.
                        Versionsinfo.pfcSqlCmd("Drop table RegelwerkLinkAbschnitt", False)
                        Skript = IO.File.ReadAllText(Skript3 & "RegelwerkLinkAbschnitt.sql", System.Text.Encoding.Default)
                        ' Removes GO batch separators followed by CRLF, because GO is a client
                        ' tool command and not T-SQL; the script is then sent as one command.
                        Skript = Skript.Replace("GO" & vbCrLf, vbCrLf)
                        ' Every occurrence of the word Pfadname in the script is replaced by
                        ' SQLWerte.exCfgSqlInstDataPath.
                        Skript = Skript.Replace("Pfadname", SQLWerte.exCfgSqlInstDataPath)
                        If Not Versionsinfo.pfcSqlCmd(Skript, False) Then
                            ' The name of the failed step is put in front of the error text, e.g.
                            ' "RegelwerkLinkAbschnitt" followed by the hint to restart, and shown
                            ' by the MsgBox at the end.
                            Meldung = "RegelwerkLinkAbschnitt" & Meldung
                            STrukturBeschaedigt = False
                        End If
                    End If
                    If STrukturBeschaedigt = True Then
                        Versionsinfo.pfcSqlCmd("Drop table RegelwerkLinkHeft", False)
                        Skript = IO.File.ReadAllText(Skript3 & "RegelwerkLinkHeft.sql", System.Text.Encoding.Default)
                        Skript = Skript.Replace("GO" & vbCrLf, vbCrLf)
                        Skript = Skript.Replace("Pfadname", SQLWerte.exCfgSqlInstDataPath)
                        If Not Versionsinfo.pfcSqlCmd(Skript, False) Then
                            Meldung = "RegelwerkLinkHeft" & Meldung
                            STrukturBeschaedigt = False
                        End If
                    End If
                    If STrukturBeschaedigt = True Then
                        Versionsinfo.pfcSqlCmd("Drop table RgwLinkMaßnahme", False)
                        Skript = IO.File.ReadAllText(Skript3 & "RgwLinkMaßnahme.sql", System.Text.Encoding.Default)
                        Skript = Skript.Replace("GO" & vbCrLf, vbCrLf)
                        Skript = Skript.Replace("Pfadname", SQLWerte.exCfgSqlInstDataPath)
                        If Not Versionsinfo.pfcSqlCmd(Skript, False) Then
                            Meldung = "RgwLinkMaßnahme" & Meldung
                            STrukturBeschaedigt = False
                        End If
                    End If
                    If STrukturBeschaedigt = True Then
                        ' Foreign keys whose names contain the table name are dropped first,
                        ' because SQL Server will not drop a table that a foreign key constraint
                        ' still references.
                        Loeschen = New DBDaten(DATBAUSQLNEU)
                        Versionsinfo.HoleDaten("Select * from dbo.sysobjects  where type = 'U' and Name = 'Maßnahme'", True, False)
                        If Versionsinfo.AnzahlZeilen = 1 Then
                            Versionsinfo.HoleDaten("select * from dbo.sysobjects  where name like '%Maßnahme%' and xtype = 'F'", True, False)
                            For j = 0 To Versionsinfo.AnzahlZeilen - 1
                                ' The part before the first "$" is used as the owning table, e.g.
                                ' "Stammzeile$FK1" gives "Stammzeile". Names containing "{" are
                                ' skipped. Each drop's result is ignored.
                                Namefuelder = Split(Versionsinfo.Tabelle.Rows(j).Item("Name").ToString, "$")
                                If Not Versionsinfo.Tabelle.Rows(j).Item("Name").ToString.Contains("{") Then Loeschen.pfcSqlCmd("Alter table [" & Replace(Namefuelder(0), "]", "]]") & "] drop constraint [" & Replace(Versionsinfo.Tabelle.Rows(j).Item("Name").ToString, "]", "]]") & "]", False)
                            Next j
                        End If
                        Versionsinfo.HoleDaten("Select * from dbo.sysobjects  where type = 'U' and Name = 'Stammzeile'", True, False)
                        If Versionsinfo.AnzahlZeilen = 1 Then
                            Versionsinfo.HoleDaten("select * from dbo.sysobjects  where name like '%Stammzeile%' and xtype = 'F'", True, False)
                            For k = 0 To Versionsinfo.AnzahlZeilen - 1
                                Namefuelder = Split(Versionsinfo.Tabelle.Rows(k).Item("Name").ToString, "$")
                                If Not Versionsinfo.Tabelle.Rows(k).Item("Name").ToString.Contains("{") Then Loeschen.pfcSqlCmd("Alter table [" & Replace(Namefuelder(0), "]", "]]") & "] drop constraint [" & Replace(Versionsinfo.Tabelle.Rows(k).Item("Name").ToString, "]", "]]") & "]", False)
                            Next k
                        End If
                        Versionsinfo.HoleDaten("Select * from dbo.sysobjects  where type = 'U' and Name = 'tblAnker'", True, False)
                        If Versionsinfo.AnzahlZeilen = 1 Then
                            Versionsinfo.HoleDaten("select * from dbo.sysobjects  where name like '%tblAnker%' and xtype = 'F'", True, False)
                            For l = 0 To Versionsinfo.AnzahlZeilen - 1
                                Namefuelder = Split(Versionsinfo.Tabelle.Rows(l).Item("Name").ToString, "$")
                                If Not Versionsinfo.Tabelle.Rows(l).Item("Name").ToString.Contains("{") Then Loeschen.pfcSqlCmd("Alter table [" & Replace(Namefuelder(0), "]", "]]") & "] drop constraint [" & Replace(Versionsinfo.Tabelle.Rows(l).Item("Name").ToString, "]", "]]") & "]", False)
                            Next l
                        End If
                        Versionsinfo.HoleDaten("Select * from dbo.sysobjects  where type = 'U' and Name = 'SGPMassGM'", True, False)
                        If Versionsinfo.AnzahlZeilen = 1 Then
                            Versionsinfo.HoleDaten("select * from dbo.sysobjects  where name like '%SGPMassGM%' and xtype = 'F'", True, False)
                            For e = 0 To Versionsinfo.AnzahlZeilen - 1
                                Namefuelder = Split(Versionsinfo.Tabelle.Rows(e).Item("Name").ToString, "$")
                                If Not Versionsinfo.Tabelle.Rows(e).Item("Name").ToString.Contains("{") Then Loeschen.pfcSqlCmd("Alter table [" & Replace(Namefuelder(0), "]", "]]") & "] drop constraint [" & Replace(Versionsinfo.Tabelle.Rows(e).Item("Name").ToString, "]", "]]") & "]", False)
                            Next e
                        End If
                        Versionsinfo.HoleDaten("Select * from dbo.sysobjects  where type = 'U' and Name = 'SGPGefRgw'", True, False)
                        If Versionsinfo.AnzahlZeilen = 1 Then
                            Versionsinfo.HoleDaten("select * from dbo.sysobjects  where name like '%SGPGefRgw%' and xtype = 'F'", True, False)
                            For f = 0 To Versionsinfo.AnzahlZeilen - 1
                                Namefuelder = Split(Versionsinfo.Tabelle.Rows(f).Item("Name").ToString, "$")
                                If Not Versionsinfo.Tabelle.Rows(f).Item("Name").ToString.Contains("{") Then Loeschen.pfcSqlCmd("Alter table [" & Replace(Namefuelder(0), "]", "]]") & "] drop constraint [" & Replace(Versionsinfo.Tabelle.Rows(f).Item("Name").ToString, "]", "]]") & "]", False)
                            Next f
                        End If
                    End If
                    If STrukturBeschaedigt = True Then
                        ' Only an exception marks this drop as failed; the Boolean returned by
                        ' pfcSqlCmd is not checked here.
                        Try
                            Versionsinfo.pfcSqlCmd("Drop table Maßnahme", False)
                        Catch ex As Exception
                            Meldung = "Drop table Maßnahme" & Meldung
                            STrukturBeschaedigt = False
                        End Try
                    End If
                    If STrukturBeschaedigt = True Then
                        Try
                            Versionsinfo.pfcSqlCmd("Drop table Stammzeile", False)
                        Catch ex As Exception
                            Meldung = "Drop table Stammzeile" & Meldung
                            STrukturBeschaedigt = False
                        End Try
                    End If
                    If STrukturBeschaedigt = True Then
                        Try
                            Versionsinfo.pfcSqlCmd("Drop table tblAnker", False)
                        Catch ex As Exception
                            Meldung = "Drop table tblAnker" & Meldung
                            STrukturBeschaedigt = False
                        End Try
                    End If
                    If STrukturBeschaedigt = True Then
                        Try
                            Versionsinfo.pfcSqlCmd("Drop table SGPMassGM", False)
                        Catch ex As Exception
                            Meldung = "Drop table SGPMassGM" & Meldung
                            STrukturBeschaedigt = False
                        End Try
                    End If
                    If STrukturBeschaedigt = True Then
                        Try
                            Versionsinfo.pfcSqlCmd("Drop table SGPGefRgw", False)
                        Catch ex As Exception
                            Meldung = "Drop table SGPGefRgw" & Meldung
                            STrukturBeschaedigt = False
                        End Try
                    End If
                    If STrukturBeschaedigt = True Then
                        ' Recreates the dropped tables from their scripts in a fixed order. The
                        ' first failing script stops all later ones and names itself in Meldung.
                        Skript = IO.File.ReadAllText(Skript3 & "Stammzeile.sql", System.Text.Encoding.Default)
                        Skript = Skript.Replace("GO" & vbCrLf, vbCrLf)
                        Skript = Skript.Replace("Pfadname", SQLWerte.exCfgSqlInstDataPath)
                        If Not Versionsinfo.pfcSqlCmd(Skript, False) Then
                            Meldung = "Stammzeile" & Meldung
                            STrukturBeschaedigt = False
                        End If
                    End If
                    If STrukturBeschaedigt = True Then
                        Skript = IO.File.ReadAllText(Skript3 & "Maßnahme.sql", System.Text.Encoding.Default)
                        Skript = Skript.Replace("GO" & vbCrLf, vbCrLf)
                        Skript = Skript.Replace("Pfadname", SQLWerte.exCfgSqlInstDataPath)
                        If Not Versionsinfo.pfcSqlCmd(Skript, False) Then
                            Meldung = "Maßnahme" & Meldung
                            STrukturBeschaedigt = False
                        End If
                    End If
                    If STrukturBeschaedigt = True Then
                        Skript = IO.File.ReadAllText(Skript3 & "tblAnker1.sql", System.Text.Encoding.Default)
                        Skript = Skript.Replace("GO" & vbCrLf, vbCrLf)
                        Skript = Skript.Replace("Pfadname", SQLWerte.exCfgSqlInstDataPath)
                        If Not Versionsinfo.pfcSqlCmd(Skript, False) Then
                            Meldung = "tblAnker1" & Meldung
                            STrukturBeschaedigt = False
                        End If
                    End If
                    If STrukturBeschaedigt = True Then
                        Skript = IO.File.ReadAllText(Skript3 & "tblAnker2.sql", System.Text.Encoding.Default)
                        Skript = Skript.Replace("GO" & vbCrLf, vbCrLf)
                        Skript = Skript.Replace("Pfadname", SQLWerte.exCfgSqlInstDataPath)
                        If Not Versionsinfo.pfcSqlCmd(Skript, False) Then
                            Meldung = "tblAnker2" & Meldung
                            STrukturBeschaedigt = False
                        End If
                    End If
                    If STrukturBeschaedigt = True Then
                        Skript = IO.File.ReadAllText(Skript3 & "tblAnker3.sql", System.Text.Encoding.Default)
                        Skript = Skript.Replace("GO" & vbCrLf, vbCrLf)
                        Skript = Skript.Replace("Pfadname", SQLWerte.exCfgSqlInstDataPath)
                        If Not Versionsinfo.pfcSqlCmd(Skript, False) Then
                            Meldung = "tblAnker3" & Meldung
                            STrukturBeschaedigt = False
                        End If
                    End If
                    If STrukturBeschaedigt = True Then
                        ' This script is read as UTF-16 (Encoding.Unicode), unlike the others read
                        ' with the system default code page, so that file must be stored in that
                        ' encoding.
                        Skript = IO.File.ReadAllText(Skript3 & "SGPMassGM.sql", System.Text.Encoding.Unicode)
                        Skript = Skript.Replace("GO" & vbCrLf, vbCrLf)
                        Skript = Skript.Replace("Pfadname", SQLWerte.exCfgSqlInstDataPath)
                        If Not Versionsinfo.pfcSqlCmd(Skript, False) Then
                            Meldung = "SGPMassGM" & Meldung
                            STrukturBeschaedigt = False
                        End If
                    End If
                    If STrukturBeschaedigt = True Then
                        Skript = IO.File.ReadAllText(Skript3 & "SGPGefRgw.sql", System.Text.Encoding.Default)
                        Skript = Skript.Replace("GO" & vbCrLf, vbCrLf)
                        Skript = Skript.Replace("Pfadname", SQLWerte.exCfgSqlInstDataPath)
                        If Not Versionsinfo.pfcSqlCmd(Skript, False) Then
                            Meldung = "SGPGefRgw" & Meldung
                            STrukturBeschaedigt = False
                        End If
                    End If
                    If STrukturBeschaedigt = True Then
                        ' Sets the version in the SysInfo row with PS = 1 and then sends the same
                        ' statement to both template databases. The results of these three updates
                        ' are not checked.
                        Skript = "Update SysInfo set Version = '16.3.6', Versionsdatum = '29.07.2016' where PS = 1"
                        Versionsinfo.pfcSqlCmd(Skript, False)
                        ' AppGlobals.FDB is pointed at each template in turn and closed afterwards.
                        AppGlobals.FDB.Verbinden("db16Template", "", False, True, True)
                        Dim Test As New DBDaten(AppGlobals.FDB)
                        Test.pfcSqlCmd(Skript, False)
                        AppGlobals.FDB.Verbinden("db16TemplateOhneAuto", "", False, True, True)
                        Dim TestOhne As New DBDaten(AppGlobals.FDB)
                        TestOhne.pfcSqlCmd(Skript, False)
                        AppGlobals.FDB.Trennen()
                        MsgBox("Die Aktualisierung der Datenbank für das Servicepack 16.3 wurde erfolgreich abgeschlossen.", MsgBoxStyle.Information, "Hinweis")
                    Else

                        ' Meldung lists the failed step in front of the general hint; the function
                        ' then returns False.
                        MsgBox(Meldung, MsgBoxStyle.Exclamation, "Fehler")
                    End If
                End If
                Return STrukturBeschaedigt
            Catch ex As Exception
                clsJvErr.jvErr(ex, True, "", "", False, "0")
            End Try
        Finally
            dlg.Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Counts how often each shortened name is passed in, using one row per Label in tblAppTracker
    ''' on the AppGlobals.FDB connection.
    ''' </summary>
    Public Sub psbAppTracker(ByVal name As String)
        If Not gTrack Then
            Exit Sub
        End If
        If AppGlobals.FDB Is Nothing Then
            Exit Sub
        End If
        If AppGlobals.FDB.Verbindung Is Nothing Then
            Exit Sub
        End If

        Dim sqlstr As String
        Dim rds As DBDaten
        Dim ds As DataRow
        Dim tabelle_da_wo As Boolean
        Dim DeleteStr As String


        rds = New DBDaten(AppGlobals.FDB)
        tabelle_da_wo = False

        Try
            ' A closed connection or a name shorter than three characters ends the call without
            ' logging anything.
            If AppGlobals.FDB.Verbindung.State = ConnectionState.Closed Then Exit Sub
            If Len(name) < 3 Then Exit Sub

            If gJvDebug Then
                ' The CREATE TABLE uses Access/Jet syntax (Autoincrement, Text(255)) and is tried
                ' only in debug mode and only when the SELECT fails.
                If rds.pfcSqlCmd("SELECT * FROM tblAppTracker;", True) = False Then
                    sqlstr = "CREATE TABLE tblAppTracker ( ID Autoincrement, Label Text(255), Anzahl Integer, " _
                                & "Primary Key(ID));"
                    rds.pfcSqlCmd(sqlstr, False)
                End If
            End If

            'Clean Tracker-Strings
            name = Replace(name, "frm", "")
            ' Shortens long words so labels stay compact. Example: "frmMitarbeiterVerwaltung"
            ' loses "frm" and becomes "MaVrwltg".
            name = Replace(name, "TabPage", "Tab")
            name = Replace(name, "Mitarbeiter", "Ma")
            name = Replace(name, "Unterweisung", "Untrwsg")
            name = Replace(name, "Schulung", "Schlng")
            name = Replace(name, "Verwaltung", "Vrwltg")
            name = Replace(name, "Nachunternehmer", "NUntrnr")
            name = Replace(name, "Dokumente", "Dkmnte")
            name = Replace(name, "Classic", "Cls")
            name = Replace(name, "Alternative", "Alt")
            ' "Alternative" is replaced before "Alternativ"; in the reverse order "Alternative"
            ' would turn into "Alte".
            name = Replace(name, "Alternativ", "Alt")
            name = Replace(name, "Personaleinsatz", "PrsEnstz")
            name = Replace(name, "Vorankuendigung", "Vrnkdng")
            name = Replace(name, "Personalliste", "PrslLst")
            name = Replace(name, "frmSigeAltVerknuepfung", "SgpAltVerkg")
            name = Replace(name, "frmPruefTerminAuswahl", "PrfTrmAsw")

            'SQL Delete hat bei weitem zu lange Befehle
            'Deshalb Get Set hier!
            rds.HoleDaten("SELECT * FROM tblAppTracker WHERE Label  = '" & Replace(name, "'", "''") & "';", True, False)
            ' With no row for this label a new one starts at 1, and a single row is incremented.
            ' More than one row is reported as duplicates without changing any count.
            If rds.AnzahlZeilen = 0 Then
                ds = rds.Tabelle.Rows.Add()
                ds.Item("Label") = name
                ds.Item("Anzahl") = 1
            ElseIf rds.AnzahlZeilen = 1 Then
                ' A NULL Anzahl gives an empty string, which CInt cannot convert; the exception is
                ' logged by the outer Catch and nothing is saved.
                rds.Tabelle.Rows(0).Item("Anzahl") = CInt(rds.Tabelle.Rows(0).Item("Anzahl").ToString) + 1
            Else
                Try
                    ' Raises VB runtime error 1 only to get an exception object for jvErr with the
                    ' duplicate message.
                    Error 1
                Catch ex As Exception
                    clsJvErr.jvErr(ex, True, "Doppelte Einträge", "", True, "0")
                End Try
            End If

            ' Saves the table through the DBDaten object, after all three branches including the
            ' duplicate case.
            rds.Speichern("", Nothing)

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try

    End Sub

End Module
