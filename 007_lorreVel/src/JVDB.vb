Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Strings
Imports Microsoft.SqlServer.Server

Public Class JVDB

    ''' <summary>
    ''' -1 means no user has been resolved yet.
    ''' </summary>
    Public Shared gSQLAktUserID As Integer = -1 ' Aktueller (angemeldeter) Benutzer
    Public Shared gSQLAktName As String = ""                ' Aktueller Name des Benutzers in der SQL-Datenbank (angemeldet aber nur am Server)
    Public Shared gSQLKomplettName As String = ""
    Public Shared gAktOwnerID As Integer = -1               ' Die OwnerID für Adressen des Benutzers
    Public Shared gAktUserIsSrvAdm As Boolean = False       ' Der Benutzer ist Serveradministrator, nicht Datenbankadministrator. Der Zugriff führt zum Abbruch (User ist dann nur über LLV-SQL angemeldet, das wird später überprüft)
    Public Shared gAktUserIsUsrAdm As Boolean = False                       ' Der Benutzer ist Member in der Rolle Administrator
    Public Shared gAktUserIsDbAdm As Boolean = False       ' Der Benutzer ist Member in der Rolle dbadmin
    Public Shared gAktUserHasFullRights As Boolean = False

    Public Shared Function RohZugriff(ByRef AktuelleCon As OleDbConnection, ByVal strSelect As String, Optional ByVal exMsg As Boolean = True) As DataTable
        ' Liest Daten in eine DataTable ein
        Dim AktuelleCommand As OleDbCommand = Nothing
        Dim rdr As OleDbDataReader = Nothing
        Dim tbl As DataTable = Nothing
        Dim da As OleDbDataAdapter = Nothing
        Try

            ' Schreibt den Namen der Tabelle in die Datatable
            Dim TabellenName As String
            ' The table name is the word after "FROM": "SELECT * FROM kunden WHERE a=1" gives
            ' "kunden". "FROM" must be upper case and followed by exactly one space.
            Dim lastIND As Integer = strSelect.IndexOf("FROM")
            lastIND = lastIND + 5
            Dim NextIND As Integer = strSelect.IndexOf(" ", lastIND)
            ' With nothing after the table name there is no further space, so the rest of the
            ' string is taken.
            If NextIND = -1 Then
                TabellenName = strSelect.Substring(lastIND, strSelect.Length - lastIND)
            Else
                TabellenName = strSelect.Substring(lastIND, (NextIND - lastIND))
            End If

            ' In tbl wird das Ergebnis übergeben
            Dim tblNeu As New DataTable(TabellenName)

            ' Erstellt den DataAdapter
            da = New OleDbDataAdapter()
            ' Erstellt den DataAdapter
            AktuelleCommand = New OleDbCommand()
            da.SelectCommand = AktuelleCommand
            da.SelectCommand.CommandText = strSelect
            da.FillLoadOption = LoadOption.OverwriteChanges
            da.ContinueUpdateOnError = True
            da.SelectCommand.Connection = AktuelleCon

            Dim ds1 As New DataSet("wwConn")

            While AktuelleCon.State = ConnectionState.Fetching
            End While
            da.Fill(tblNeu)
            tbl = tblNeu
            RohZugriff = tbl


            Exit Function


        Catch exa As Exception
            ' exMsg only changes the fifth argument passed to jvErr. On any failure the caller
            ' gets Nothing, not an empty table.
            If exMsg = True Then
                jvErr(exa, True, "", "", False, Environment.StackTrace)
            Else
                jvErr(exa, True, "", "", True, Environment.StackTrace)
            End If
            Return Nothing
        Finally
            If Not rdr Is Nothing Then
                If Not rdr.IsClosed Then
                    rdr.Close()
                    rdr = Nothing
                End If
            End If
            If Not AktuelleCommand Is Nothing Then
                AktuelleCommand.Dispose()
                AktuelleCommand = Nothing
            End If
            If Not da Is Nothing Then
                da.Dispose()
                da = Nothing
            End If

            If Not tbl Is Nothing Then
                tbl.Dispose()
                tbl = Nothing
            End If
        End Try
    End Function

    Private Function Conv_StringToByteArray(ByVal str As String) As Byte()
        ' Nur für Kompatibilität in VB6 - Für höhere Versionen Convert_StringToByteArray_Base64() verwenden
        Dim b(Len(str) - 1) As Byte
        Dim z As Integer

        ' Each character becomes one byte from its Asc code, and a code above 255 makes CByte
        ' throw. An empty string gives an empty array.
        For z = 0 To Len(str) - 1
            b(z) = CByte(Asc(Mid(str, z + 1, 1)))
        Next

        Return b
    End Function

    Public Shared Function Convert_StringToByteArray_Base64(ByRef str As String) As Byte()
        Return Convert.FromBase64String(str)
    End Function


    Public Shared Function HoleLogoAlsBild(ByVal DATVerb As lorreVel.DatenbankVerbindung) As Byte()
        ' =======================================================================================
        ' Holt das Logo als Byte-Array aus der Bildschirmbenutzervorgabe
        ' Patch 02.07.2020
        ' 1) Wird dann als Logo eingesetzt, wenn keine Logos definiert wurden
        ' 2) Wird nicht verwendet, wenn im Adressertrag die Leistenkennung durch   U....um  überschrieben wird
        ' =======================================================================================
        HoleLogoAlsBild = Nothing
        Try
            ' Any failure here, including an inhalt that is not valid Base64, is swallowed and the
            ' result stays Nothing.
            Try
                Dim MyDBDaten As lorreVel.DBDaten
                MyDBDaten = New lorreVel.DBDaten(DATVerb)

                MyDBDaten.HoleDaten("Select * FROM benutzervorgaben WHERE Userid=0 and vorid='BM_Logobild'", True, False)
                ' The logo is used only if exactly one row matches. With zero rows, several rows
                ' or a NULL inhalt, the result is Nothing.
                If MyDBDaten.AnzahlZeilen = 1 Then
                    Dim rw As DataRow = MyDBDaten.Tabelle.Rows(0)
                    If rw.Item("inhalt") IsNot DBNull.Value Then
                        Dim inhalt As String = CStr(rw.Item("inhalt"))
                        HoleLogoAlsBild = Convert_StringToByteArray_Base64(inhalt)
                    End If
                End If

            Catch ex As Exception
            End Try

        Catch ex As Exception
            jvErr(ex, True, "", "", False, "HoleLogoAlsBild 1")
        End Try
    End Function

    Public Shared Function HoleBearbeiter(ByVal DATVerb As lorreVel.DatenbankVerbindung) As String
        ' Holt aus der VorId der aktuellen Sitzung den Sachbearbeiter
        ' Vorher wurden die Felder wie folgt verwendet:
        '   ID_PersonalId ausgefüllt, KOLL_VorId1 enthielt für welchen Userid benötigt
        ' Jetzt:
        '   Einzig KOLL_Id wird aufgefüllt und in LLBYMEMO gesucht
        HoleBearbeiter = ""
        Try
            ' The comparison ignores case. On SQL Server the name comes from the shared login
            ' fields and no query is run.
            If DATVerb.DBType.ToUpper = "SQLSERVER" Then
                ' The full name is preferred, then the login name. If both are empty the result is
                ' "".
                If lorreVel.JVDB.gSQLKomplettName.Length > 0 Then
                    HoleBearbeiter = lorreVel.JVDB.gSQLKomplettName
                Else
                    HoleBearbeiter = lorreVel.JVDB.gSQLAktName
                End If
            Else

                Dim mydbdaten As DBDaten
                mydbdaten = New DBDaten(DATVerb)
                mydbdaten.HoleDaten("select * from userlist WHERE vorid=''", True, False)
                ' If userlist returns no rows, Rows(0) throws, and the Catch returns "".
                If mydbdaten.Tabelle.Rows(0).Item("KOLL_Id") Is DBNull.Value Then
                    HoleBearbeiter = ""
                Else
                    ' KOLL_Id text that is not an integer throws, and the Catch returns "". An ID
                    ' of zero or below means no clerk.
                    Dim personalid As Integer = Integer.Parse(mydbdaten.Tabelle.Rows(0).Item("KOLL_Id").ToString)

                    If personalid > 0 Then
                        ' Zur Personalid den Namen holen
                        Dim mydbdaten2 As DBDaten
                        mydbdaten2 = New DBDaten(DATVerb)
                        mydbdaten2.HoleDaten("select * from stamm_mitarbeiter WHERE kenn=" & CStr(personalid), True, False)
                        ' A name is built only when exactly one staff row matches. The result is
                        ' vname, a space, then anname.
                        If mydbdaten2.AnzahlZeilen = 1 Then
                            HoleBearbeiter = mydbdaten2.Tabelle.Rows(0).Item("vname").ToString & " " & mydbdaten2.Tabelle.Rows(0).Item("anname").ToString
                        Else
                            HoleBearbeiter = ""
                        End If
                    Else
                        HoleBearbeiter = ""
                    End If

                End If
            End If
        Catch ex As Exception
            jvErr(ex, True, "", "", False, "HoleBearbeiter")
            HoleBearbeiter = ""
        End Try
    End Function

    Public Shared Function HoleSaId(ByVal DATVerb As lorreVel.DatenbankVerbindung) As Integer
        ' Holt aus der Userid die Sachbearbeiterid
        HoleSaId = -1
        Try

            Dim mydbdaten As DBDaten
            mydbdaten = New DBDaten(DATVerb)
            mydbdaten.HoleDaten("SELECT Linkkenn from Benutzervorgaben where userid=" & CStr(gSQLAktUserID) & " AND VorId='BearbeiterId' ", True, False)
            ' The result stays -1 unless exactly one row matches and linkkenn parses as an
            ' integer.
            If mydbdaten.AnzahlZeilen = 1 Then
                HoleSaId = Integer.Parse(mydbdaten.Tabelle.Rows(0).Item("linkkenn").ToString)
            End If

        Catch ex As Exception
            jvErr(ex, True, "", "", False, "HoleSaId")
        End Try
    End Function
End Class
