Imports lorreVel
Imports lorreVel.clsWeb
Imports Wegweiser.clsVerschl

Partial Module DatabaseMaintenance

    Private Function SyncLinkedRecords(DBVerbindung As Basisklassen.DBVerbindung) As Boolean
        Try
            Dim dbdBE As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(81541), Basisklassen.Globales.Datenbank, False)
            Dim dbdBE2 As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(81541), DBVerbindung, False)
            Dim dbdBE3 As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(81541), Basisklassen.Globales.Datenbank, False)
            Dim BenutzerKZ As Integer
            Dim row As DataRow
            SyncLinkedRecords = True
            For Each row In dbdBE.DatenZeilen
                Dim iKey As Integer = Integer.Parse(row(ResourceStrings.LookupString(1786)).ToString)

                dbdBE3.SetWhereBedingung(ResourceStrings.LookupString(573571) & iKey, "")
                If dbdBE3.DatenZeilen.Count = 0 Then

                    dbdBE2.SetWhereBedingung(ResourceStrings.LookupString(573571) & iKey, "")
                    If dbdBE2.DatenZeilen.Count > 0 Then
                        If Integer.Parse(dbdBE2.DatenZeilen(0)(ResourceStrings.LookupString(1669)).ToString) = 6 Then '6-Gelöscht
                            BenutzerKZ = Integer.Parse(dbdBE2.DatenZeilen(0)(ResourceStrings.LookupString(1756)).ToString)
                            dbdBE3.SetWhereBedingung(ResourceStrings.LookupString(573579) & BenutzerKZ, "")
                            If dbdBE3.DatenZeilen.Count > 0 Then
                                Dim ZIndexNeu As Integer = Integer.Parse(dbdBE3.DatenZeilen(0)(ResourceStrings.LookupString(1777)).ToString)
                                row(ResourceStrings.LookupString(1786)) = ZIndexNeu
                                'neue Zuordnung aktualisieren
                                dbdBE.DatensatzAktualisieren(row, Nothing)
                            End If
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            SyncLinkedRecords = False
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    Public Function ClearRecordsForTable(tableKey As String, kz As String) As Boolean
        Dim tableName As String = Nothing
        Dim keyColumn As String = Nothing
        Dim selection As String = LCase(tableKey)

        Select Case selection
            Case ResourceStrings.LookupString(573693), ResourceStrings.LookupString(573666)
                tableName = ResourceStrings.LookupString(78720)
                keyColumn = ResourceStrings.LookupString(93992)
            Case ResourceStrings.LookupString(573675)
                tableName = ResourceStrings.LookupString(80083)
                keyColumn = ResourceStrings.LookupString(79908)
            Case ResourceStrings.LookupString(573650)
                tableName = ResourceStrings.LookupString(80345)
                keyColumn = ResourceStrings.LookupString(49221)
            Case ResourceStrings.LookupString(573656)
                tableName = ResourceStrings.LookupString(80200)
                keyColumn = ResourceStrings.LookupString(49557)
            Case ResourceStrings.LookupString(573642)
                tableName = ResourceStrings.LookupString(14894)
                keyColumn = ResourceStrings.LookupString(14864)
            Case ResourceStrings.LookupString(573500)
                tableName = ResourceStrings.LookupString(80141)
                keyColumn = ResourceStrings.LookupString(54418)
            Case ResourceStrings.LookupString(573485)
                tableName = ResourceStrings.LookupString(80254)
                keyColumn = ResourceStrings.LookupString(14062)
            Case ResourceStrings.LookupString(573469)
                tableName = ResourceStrings.LookupString(81557)
                keyColumn = ResourceStrings.LookupString(110020)
            Case ResourceStrings.LookupString(573453)
                tableName = ResourceStrings.LookupString(80338)
                keyColumn = ResourceStrings.LookupString(14053)
            Case ResourceStrings.LookupString(573556)
                tableName = ResourceStrings.LookupString(213376)
                keyColumn = ResourceStrings.LookupString(52189)
            Case ResourceStrings.LookupString(573562)
                tableName = ResourceStrings.LookupString(80335)
                keyColumn = ResourceStrings.LookupString(241406)
            Case ResourceStrings.LookupString(573537)
                tableName = ResourceStrings.LookupString(228875)
                keyColumn = ResourceStrings.LookupString(85257)
            Case ResourceStrings.LookupString(573522)
                tableName = ResourceStrings.LookupString(12573)
                keyColumn = ResourceStrings.LookupString(54450)
            Case ResourceStrings.LookupString(573508)
                tableName = ResourceStrings.LookupString(1138)
                keyColumn = ResourceStrings.LookupString(1092)
            Case ResourceStrings.LookupString(573877)
                tableName = ResourceStrings.LookupString(135770)
                keyColumn = ResourceStrings.LookupString(135745)
            Case ResourceStrings.LookupString(573884)
                tableName = ResourceStrings.LookupString(81594)
                keyColumn = ResourceStrings.LookupString(369892)
            Case ResourceStrings.LookupString(573871)
                tableName = ResourceStrings.LookupString(80151)
                keyColumn = ResourceStrings.LookupString(81071)
            Case ResourceStrings.LookupString(573842)
                tableName = ResourceStrings.LookupString(80238)
                keyColumn = ResourceStrings.LookupString(144166)
            Case ResourceStrings.LookupString(573834)
                tableName = ResourceStrings.LookupString(61237)
                keyColumn = ResourceStrings.LookupString(34115)
            Case ResourceStrings.LookupString(573948)
                tableName = ResourceStrings.LookupString(213588)
                keyColumn = ResourceStrings.LookupString(227)
            Case ResourceStrings.LookupString(573925)
                tableName = ResourceStrings.LookupString(80207)
                keyColumn = ResourceStrings.LookupString(478336)
            Case ResourceStrings.LookupString(573930)
                tableName = ResourceStrings.LookupString(80167)
                keyColumn = ResourceStrings.LookupString(325323)
            Case ResourceStrings.LookupString(573914), ResourceStrings.LookupString(317247), ResourceStrings.LookupString(573893), ResourceStrings.LookupString(573751), ResourceStrings.LookupString(573759)
                tableName = ResourceStrings.LookupString(81541)
                keyColumn = ResourceStrings.LookupString(1777)
            Case ResourceStrings.LookupString(573733)
                tableName = ResourceStrings.LookupString(149073)
                keyColumn = ResourceStrings.LookupString(149081)
            Case ResourceStrings.LookupString(573741)
                tableName = ResourceStrings.LookupString(573699)
                keyColumn = ResourceStrings.LookupString(227)
            Case ResourceStrings.LookupString(573715)
                tableName = ResourceStrings.LookupString(573705)
                keyColumn = ResourceStrings.LookupString(227)
            Case Else
                Exit Function
        End Select

        Try
            If String.Equals(tableName, ResourceStrings.LookupString(81541)) Then
                Dim dbdKz As New DBDaten(AppGlobals.FDB)
                Dim dbd As New DBDaten(AppGlobals.FDB)
                Dim dbd2 As New DBDaten(AppGlobals.FDB)
                Dim dbd7 As New DBDaten(AppGlobals.FDB)
                Dim dbd12 As New DBDaten(AppGlobals.FDB)
                Dim dbd14 As New DBDaten(AppGlobals.FDB)
                dbdKz.HoleDaten(ResourceStrings.LookupString(171073) & kz, True, False)
                For Each row As DataRow In dbdKz.Tabelle.Rows
                    If row(ResourceStrings.LookupString(1747)) IsNot DBNull.Value Then
                        dbd.HoleDaten(ResourceStrings.LookupString(573817) & row(ResourceStrings.LookupString(1747)).ToString, False, False)
                        For i As Integer = 0 To dbd.AnzahlZeilen - 1
                            dbd.Tabelle.Rows(i)(ResourceStrings.LookupString(93992)) = DBNull.Value
                        Next
                        dbd.Speichern("", Nothing)

                        dbd2.HoleDaten(ResourceStrings.LookupString(573774) & row(ResourceStrings.LookupString(1747)).ToString, False, False)
                        For i As Integer = 0 To dbd2.AnzahlZeilen - 1
                            dbd2.Tabelle.Rows(i)(ResourceStrings.LookupString(322403)) = DBNull.Value
                        Next
                        dbd2.Speichern("", Nothing)

                        dbd.HoleDaten(ResourceStrings.LookupString(575123) & row(ResourceStrings.LookupString(1747)).ToString, False, False)
                        For i As Integer = 0 To dbd.AnzahlZeilen - 1
                            dbd.Tabelle.Rows(i)(ResourceStrings.LookupString(93992)) = DBNull.Value
                        Next
                        dbd.Speichern("", Nothing)

                        dbd.HoleDaten(ResourceStrings.LookupString(575231) & row(ResourceStrings.LookupString(1747)).ToString, False, False)
                        For i As Integer = 0 To dbd.AnzahlZeilen - 1
                            dbd.Tabelle.Rows(i)(ResourceStrings.LookupString(148718)) = DBNull.Value
                        Next
                        dbd.Speichern("", Nothing)

                        dbd.pfcSqlCmd(ResourceStrings.LookupString(575192) & row(ResourceStrings.LookupString(1747)).ToString, False)
                    End If
                    Dim dbd4 As New DBDaten(AppGlobals.FDB)
                    dbd4.HoleDaten(ResourceStrings.LookupString(574994) & kz, False, False)
                    For i As Integer = 0 To dbd4.AnzahlZeilen - 1
                        dbd4.Tabelle.Rows(i)(ResourceStrings.LookupString(1777)) = DBNull.Value
                    Next
                    dbd4.Speichern("", Nothing)

                    dbd7.HoleDaten(ResourceStrings.LookupString(575084) & kz, False, False)
                    For i As Integer = 0 To dbd7.AnzahlZeilen - 1
                        dbd7.Tabelle.Rows(i)(ResourceStrings.LookupString(1777)) = DBNull.Value
                    Next
                    dbd7.Speichern("", Nothing)

                    dbd12.HoleDaten(ResourceStrings.LookupString(575413) & kz, False, False)
                    For i As Integer = 0 To dbd12.AnzahlZeilen - 1
                        dbd12.Tabelle.Rows(i)(ResourceStrings.LookupString(1777)) = DBNull.Value
                    Next
                    dbd12.Speichern("", Nothing)

                    dbd14.HoleDaten(ResourceStrings.LookupString(575386) & kz, False, False)
                    For i As Integer = 0 To dbd14.AnzahlZeilen - 1
                        dbd14.Tabelle.Rows(i)(ResourceStrings.LookupString(1777)) = DBNull.Value
                    Next
                    dbd14.Speichern("", Nothing)

                    dbd14.pfcSqlCmd(ResourceStrings.LookupString(575468) & kz, False)
                Next

                If AppGlobals.FDB.DBType.ToUpper = ResourceStrings.LookupString(33196) Then
                    Dim dbd_default_directory As New DBDaten(AppGlobals.DataConnection)
                    dbd_default_directory.HoleDaten(ResourceStrings.LookupString(218508) & AppGlobals.FDB.AnwenderDBName & ResourceStrings.LookupString(22239), True, False)
                    Dim indexDefaultDirectory As Integer = CInt(dbd_default_directory.Tabelle.Rows(0)(ResourceStrings.LookupString(218583)).ToString)
                    dbd_default_directory.pfcSqlCmd(ResourceStrings.LookupString(575288) & indexDefaultDirectory.ToString & ResourceStrings.LookupString(219897) & kz & ResourceStrings.LookupString(22239), False)
                End If
            End If

            Dim dbdAdresse As New DBDaten(AppGlobals.FDB)
            dbdAdresse.HoleDaten(ResourceStrings.LookupString(186556) & tableName & ResourceStrings.LookupString(77895) & keyColumn & ResourceStrings.LookupString(11567) & kz, True, False)
            Dim displayName As String = ""
            Dim dbdPersonal As New DBDaten(AppGlobals.FDB)

            If String.Equals(tableName, ResourceStrings.LookupString(80338)) Then
                If dbdAdresse.AnzahlZeilen = 1 Then
                    displayName = dbdAdresse.Tabelle.Rows(0)(ResourceStrings.LookupString(12600)).ToString & ResourceStrings.LookupString(29325) & dbdAdresse.Tabelle.Rows(0)(ResourceStrings.LookupString(12576)).ToString
                End If

                dbdPersonal.HoleDaten(ResourceStrings.LookupString(575236) & kz, True, False)

                For i As Integer = 0 To dbdPersonal.AnzahlZeilen - 1
                    dbdPersonal.Tabelle.Rows(i)(ResourceStrings.LookupString(166231)) = DBNull.Value
                    dbdPersonal.Tabelle.Rows(i)(ResourceStrings.LookupString(153059)) = displayName
                Next
                dbdPersonal.Speichern("", Nothing)
            End If

            If String.Equals(tableName, ResourceStrings.LookupString(228875)) Then
                If dbdAdresse.AnzahlZeilen = 1 Then
                    displayName = dbdAdresse.Tabelle.Rows(0)(ResourceStrings.LookupString(13887)).ToString
                End If

                dbdPersonal.HoleDaten(ResourceStrings.LookupString(575315) & kz, True, False)

                For i As Integer = 0 To dbdPersonal.AnzahlZeilen - 1
                    dbdPersonal.Tabelle.Rows(i)(ResourceStrings.LookupString(166214)) = DBNull.Value
                    dbdPersonal.Tabelle.Rows(i)(ResourceStrings.LookupString(167591)) = displayName
                Next
                dbdPersonal.Speichern("", Nothing)
            End If

            If String.Equals(tableName, ResourceStrings.LookupString(80238)) Then
                DeleteRemoteDatabase(CInt(kz))
            End If

            For i As Integer = 0 To dbdAdresse.AnzahlZeilen - 1
                dbdAdresse.Tabelle.Rows(i).Delete()
            Next
            dbdAdresse.Speichern("", Nothing)

            If String.Equals(tableName, ResourceStrings.LookupString(80238)) Then
                DeleteRowsByIds()
            End If

            ClearRecordsForTable = True
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", True, ResourceStrings.LookupString(29313))
        End Try
    End Function

    Private Function DeleteRemoteDatabase(kzN As Integer) As Boolean
        DeleteRemoteDatabase = False
        Try
            Dim dbdAdresse As New DBDaten(AppGlobals.FDB)
            Dim dbdPfad As New DBDaten(AppGlobals.FDB)

            dbdAdresse.HoleDaten(ResourceStrings.LookupString(144082) & kzN, True, False)
            Dim strNachname = dbdAdresse.Tabelle.Rows(0)(ResourceStrings.LookupString(135791)).ToString
            Dim strVorname = dbdAdresse.Tabelle.Rows(0)(ResourceStrings.LookupString(13887)).ToString

            Dim slq As New clsJvSqLite
            Dim db1 = slq.slGetFullDBName(kzN.ToString & ResourceStrings.LookupString(29327) & strVorname, DocumentTools.GetFileNamePart(AppGlobals.BackupSourcePath, False), DatabaseUpdater.HighlightKind.jvADB)

            Dim adr As String = AppGlobals.DropLastSegment(db1) & ResourceStrings.LookupString(22235)
            Dim adr2 As String = adr & strNachname & ResourceStrings.LookupString(223920)

            If IO.Directory.Exists(adr) Then
                If IO.Directory.Exists(adr2) Then
                    IO.Directory.Delete(adr2, True)
                End If
                If IO.Directory.GetFiles(adr).Count = 0 Then
                    IO.Directory.Delete(adr)
                End If
            End If

            Dim adrliz As String
            adrliz = ResourceStrings.LookupString(574611) & strNachname & ResourceStrings.LookupString(144001)
            dbdPfad.HoleDaten(adrliz, True, False)
            If dbdPfad.Tabelle.Rows.Count = 1 Then
                Dim strIPAdresse = dbdPfad.Tabelle.Rows(0)(ResourceStrings.LookupString(144257)).ToString
                Dim strAnwender = TextEntschluesseln(dbdPfad.Tabelle.Rows(0)(ResourceStrings.LookupString(144373)).ToString)
                Dim strPasswort = TextEntschluesseln(dbdPfad.Tabelle.Rows(0)(ResourceStrings.LookupString(144380)).ToString)
                Dim strVerfahren = dbdPfad.Tabelle.Rows(0)(ResourceStrings.LookupString(144265)).ToString
                httpWebRqDel(strIPAdresse, strAnwender, strPasswort, strVerfahren, strNachname, ResourceStrings.LookupString(222843))
                httpWebRqDel(strIPAdresse, strAnwender, strPasswort, strVerfahren, strNachname, ResourceStrings.LookupString(222822))
                httpWebRqDel(strIPAdresse, strAnwender, strPasswort, strVerfahren, strNachname, "")
                dbdPfad.HoleDaten(ResourceStrings.LookupString(574937) & strNachname & ResourceStrings.LookupString(144001), True, False)
                If dbdPfad.Tabelle.Rows.Count = 1 Then
                    dbdPfad.Tabelle.Rows(0)(ResourceStrings.LookupString(150748)) = 6
                    dbdPfad.Tabelle.Rows(0)(ResourceStrings.LookupString(144181)) = Today
                    dbdPfad.Speichern("", Nothing)
                End If
                clsMbl.updateJson2(DatabaseUpdater.AlreadyResolved, strNachname, strVorname, adr, AppGlobals.FDB)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", True, ResourceStrings.LookupString(29313))
        End Try

    End Function

    Public Function DeleteRowsByIds() As Boolean
        DeleteRowsByIds = False
        Try
            Dim dbd1 As New DBDaten(AppGlobals.FDB)
            Dim dbd2 As New DBDaten(AppGlobals.FDB)

            dbd1.HoleDaten(ResourceStrings.LookupString(574767), True, False)
            If dbd1.Tabelle.Rows.Count > 0 Then
                Dim KZU = ""
                For Each row As DataRow In dbd1.Tabelle.Rows
                    KZU &= row(ResourceStrings.LookupString(227)).ToString & ResourceStrings.LookupString(19217)
                Next
                KZU = KZU.Substring(0, KZU.Length - 1)
                DeleteRowsByIds = dbd2.pfcSqlCmd(ResourceStrings.LookupString(574724) & KZU & ResourceStrings.LookupString(54824), False)
                DeleteRowsByIds = dbd2.pfcSqlCmd(ResourceStrings.LookupString(574807) & KZU & ResourceStrings.LookupString(54824), False) And DeleteRowsByIds
            Else
                DeleteRowsByIds = dbd2.pfcSqlCmd(ResourceStrings.LookupString(576184), False)
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Function

    Public Sub NullifyColumnValues(ZIndex As Integer)
        Try
            Dim dbdAdresse4 As New DBDaten(AppGlobals.FDB)
            dbdAdresse4.HoleDaten(ResourceStrings.LookupString(576146) & ZIndex, True, False)
            For i As Integer = 0 To dbdAdresse4.AnzahlZeilen - 1
                dbdAdresse4.Tabelle.Rows(i)(ResourceStrings.LookupString(78626)) = DBNull.Value
            Next
            dbdAdresse4.Speichern("", Nothing)
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
End Module
