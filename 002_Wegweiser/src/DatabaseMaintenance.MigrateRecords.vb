' MigrateRecords runs a fixed series of passes over several tables, each opened as a
' Basisklassen.DatenbankDaten object and combined with raw queries through
' DatabaseGateway.RohZugriff. Two insert passes fill objJTSchriftweg from query results, and the
' rows from each pass are told apart by a flag column set to 0 or 1. Between and after them, the
' rows of several tables get a link column refreshed from a lookup query keyed by each row's ID.
' One of those tables also gets a new objJTSchriftweg row for any ID with no match. A final pass
' clears the ID of objJTSchriftweg rows whose check query does not return exactly one row. The
' method returns True unless any step throws.
Partial Module DatabaseMaintenance
    Private Function MigrateRecords() As Boolean
        Dim vx As Boolean = True
        Try
            Dim arrAlleAdresse As New List(Of Integer)

            ' objJTSchriftweg is shared by both insert passes, the fallback inserts for
            ' objErgaenzung and the closing check, so it must stay open for the whole method.
            Dim objJTSchriftweg As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(61237), Basisklassen.Globales.Datenbank, False)
            Dim dt As DataTable
            ' Each result row must hold an integer in the key-93992 column. A null or non-numeric
            ' value makes Integer.Parse throw, which ends the whole migration with False.
            dt = DatabaseGateway.RohZugriff(Basisklassen.Globales.Datenbank.Connection, ResourceStrings.LookupString(565376), True)
            Dim objRow As DataRow
            For Each objRow In dt.Rows
                Dim dr As DataRow = objJTSchriftweg.NeuerDatensatz
                Dim intID As Integer = Integer.Parse(objRow(ResourceStrings.LookupString(93992)).ToString)
                Dim strTeil As String = GetNodeStatus(intID, 2)
                ' When the status text ends with the key-54824 suffix, only the text before the
                ' first occurrence of the key-60405 marker is stored. For example, if the marker
                ' first occurs at index 5, the first five characters are kept. Otherwise both the
                ' source ID and the full status text are stored.
                If strTeil.EndsWith(ResourceStrings.LookupString(54824)) Then
                    Dim int As Integer = strTeil.IndexOf(ResourceStrings.LookupString(60405))
                    dr(ResourceStrings.LookupString(548247)) = strTeil.Substring(0, int)
                Else
                    dr(ResourceStrings.LookupString(93992)) = objRow(ResourceStrings.LookupString(93992))
                    dr(ResourceStrings.LookupString(548247)) = GetNodeStatus(Integer.Parse(objRow(ResourceStrings.LookupString(93992)).ToString), 2)
                End If
                ' A flag of 0 marks rows from this first insert pass. The second pass and the
                ' fallback inserts use 1.
                dr(ResourceStrings.LookupString(34072)) = 0
                objJTSchriftweg.DatensatzEinfügen(dr, Nothing, False)
            Next

            Dim objJT_ARBEITSANWEISUNG_GLADEN As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(274773), Basisklassen.Globales.Datenbank, False)
            Dim drow As DataRow
            Dim intAdrID As Integer
            ' For each row with a non-null ID, the lookup query is the key-565463 text with the ID
            ' appended, so ID 42 yields that text followed by "42". Only the first result row is
            ' used, and its key-34115 value is parsed as an integer. When there is no match, the
            ' row keeps its old link value.
            For Each drow In objJT_ARBEITSANWEISUNG_GLADEN.DatenZeilen
                If Not drow(ResourceStrings.LookupString(93992)) Is System.DBNull.Value Then
                    intAdrID = Integer.Parse(drow(ResourceStrings.LookupString(93992)).ToString)
                    dt = DatabaseGateway.RohZugriff(Basisklassen.Globales.Datenbank.Connection, ResourceStrings.LookupString(565463) & intAdrID, True)
                    If dt.Rows.Count > 0 Then
                        Dim intAdrLetzter As Integer = Integer.Parse(dt.Rows(0)(ResourceStrings.LookupString(34115)).ToString)
                        drow(ResourceStrings.LookupString(565309)) = intAdrLetzter
                    End If
                End If

                ' Object.Equals is true only when the cell holds a String equal to the looked-up
                ' text. In that case the column is emptied and its companion flag set to 0. A
                ' DBNull or any other value gives flag 1.
                If Object.Equals(drow(ResourceStrings.LookupString(37978)), ResourceStrings.LookupString(33324)) Then
                    drow(ResourceStrings.LookupString(37978)) = DBNull.Value
                    drow(ResourceStrings.LookupString(36774)) = 0
                Else
                    drow(ResourceStrings.LookupString(36774)) = 1
                End If
                ' Every row of this table is written back, because the flag column changes even
                ' when the lookup found nothing.
                objJT_ARBEITSANWEISUNG_GLADEN.DatensatzAktualisieren(drow, Nothing)
            Next

            Dim objJT_AA_PRODUKT_TMP As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(576453), Basisklassen.Globales.Datenbank, False)
            ' The same lookup is used here, but a row is only written back when a match was found.
            For Each drow In objJT_AA_PRODUKT_TMP.DatenZeilen
                If Not drow(ResourceStrings.LookupString(93992)) Is System.DBNull.Value Then
                    intAdrID = Integer.Parse(drow(ResourceStrings.LookupString(93992)).ToString)
                    dt = DatabaseGateway.RohZugriff(Basisklassen.Globales.Datenbank.Connection, ResourceStrings.LookupString(565463) & intAdrID, True)
                    If dt.Rows.Count > 0 Then
                        Dim intAdrLetzter As Integer = Integer.Parse(dt.Rows(0)(ResourceStrings.LookupString(34115)).ToString)
                        drow(ResourceStrings.LookupString(565309)) = intAdrLetzter
                        objJT_AA_PRODUKT_TMP.DatensatzAktualisieren(drow, Nothing)
                    End If
                End If
            Next

            ' This second insert pass uses a different source query but the same status-splitting
            ' rule as the first. Its rows carry flag 1.
            dt = DatabaseGateway.RohZugriff(Basisklassen.Globales.Datenbank.Connection, ResourceStrings.LookupString(565282), True)
            For Each objRow In dt.Rows
                Dim dr As DataRow = objJTSchriftweg.NeuerDatensatz
                Dim intID As Integer = Integer.Parse(objRow(ResourceStrings.LookupString(93992)).ToString)
                Dim strTeil As String = GetNodeStatus(intID, 2)
                If strTeil.EndsWith(ResourceStrings.LookupString(54824)) Then
                    Dim int As Integer = strTeil.IndexOf(ResourceStrings.LookupString(60405))
                    dr(ResourceStrings.LookupString(548247)) = strTeil.Substring(0, int)
                Else
                    dr(ResourceStrings.LookupString(548247)) = GetNodeStatus(Integer.Parse(objRow(ResourceStrings.LookupString(93992)).ToString), 2)
                    dr(ResourceStrings.LookupString(93992)) = objRow(ResourceStrings.LookupString(93992))
                End If
                dr(ResourceStrings.LookupString(34072)) = 1
                objJTSchriftweg.DatensatzEinfügen(dr, Nothing, False)
            Next

            Dim objJT_WASSER As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(565259), Basisklassen.Globales.Datenbank, False)
            For Each drow In objJT_WASSER.DatenZeilen
                If Not drow(ResourceStrings.LookupString(93992)) Is System.DBNull.Value Then
                    intAdrID = Integer.Parse(drow(ResourceStrings.LookupString(93992)).ToString)
                    ' This variant appends the key-565375 text after the ID. The found value is
                    ' copied as it is, without Integer.Parse, so a DBNull or non-integer result is
                    ' stored unchanged.
                    dt = DatabaseGateway.RohZugriff(Basisklassen.Globales.Datenbank.Connection, ResourceStrings.LookupString(565463) & intAdrID & ResourceStrings.LookupString(565375), True)
                    If dt.Rows.Count > 0 Then
                        drow(ResourceStrings.LookupString(565309)) = dt.Rows(0)(ResourceStrings.LookupString(34115))
                        objJT_WASSER.DatensatzAktualisieren(drow, Nothing)
                    End If
                End If
            Next

            Dim objFolgeTabelle As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(576044), Basisklassen.Globales.Datenbank, False)
            ' This uses the same suffixed lookup and copy-as-is rule as the previous table.
            For Each drow In objFolgeTabelle.DatenZeilen
                If Not drow(ResourceStrings.LookupString(93992)) Is System.DBNull.Value Then
                    intAdrID = Integer.Parse(drow(ResourceStrings.LookupString(93992)).ToString)
                    dt = DatabaseGateway.RohZugriff(Basisklassen.Globales.Datenbank.Connection, ResourceStrings.LookupString(565463) & intAdrID & ResourceStrings.LookupString(565375), True)
                    If dt.Rows.Count > 0 Then
                        drow(ResourceStrings.LookupString(565309)) = dt.Rows(0)(ResourceStrings.LookupString(34115))
                        objFolgeTabelle.DatensatzAktualisieren(drow, Nothing)
                    End If
                End If
            Next

            Dim objErgaenzung As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(402732), Basisklassen.Globales.Datenbank, False)
            For Each drow In objErgaenzung.DatenZeilen
                If Not drow(ResourceStrings.LookupString(93992)) Is System.DBNull.Value Then
                    intAdrID = Integer.Parse(drow(ResourceStrings.LookupString(93992)).ToString)
                    dt = DatabaseGateway.RohZugriff(Basisklassen.Globales.Datenbank.Connection, ResourceStrings.LookupString(565463) & intAdrID & ResourceStrings.LookupString(565375), True)
                    If dt.Rows.Count > 0 Then
                        drow(ResourceStrings.LookupString(565309)) = dt.Rows(0)(ResourceStrings.LookupString(34115))
                        objErgaenzung.DatensatzAktualisieren(drow, Nothing)
                    Else
                        Dim dr As DataRow = objJTSchriftweg.NeuerDatensatz
                        Dim strTeil As String = GetNodeStatus(intAdrID, 2)
                        If strTeil.EndsWith(ResourceStrings.LookupString(54824)) Then
                            Dim int As Integer = strTeil.IndexOf(ResourceStrings.LookupString(60405))
                            dr(ResourceStrings.LookupString(548247)) = strTeil.Substring(0, int)
                        Else
                            dr(ResourceStrings.LookupString(548247)) = GetNodeStatus(intAdrID, 2)
                            dr(ResourceStrings.LookupString(93992)) = intAdrID
                        End If
                        dr(ResourceStrings.LookupString(34072)) = 1
                        objJTSchriftweg.DatensatzEinfügen(dr, Nothing, False)
                        drow(ResourceStrings.LookupString(565309)) = dr(ResourceStrings.LookupString(35154))
                        objErgaenzung.DatensatzAktualisieren(drow, Nothing)
                    End If
                End If
            Next

            ' The closing check must come after every insert pass, because it iterates the rows
            ' read here.
            objJTSchriftweg.DatenLesen("", "")
            For Each drow In objJTSchriftweg.DatenZeilen()
                If Not drow(ResourceStrings.LookupString(78626)) Is System.DBNull.Value Then
                    intAdrID = Integer.Parse(drow(ResourceStrings.LookupString(78626)).ToString)
                    dt = DatabaseGateway.RohZugriff(Basisklassen.Globales.Datenbank.Connection, ResourceStrings.LookupString(565347) & intAdrID.ToString & ResourceStrings.LookupString(565314), True)
                    ' Only an ID that matches exactly one row survives. For example, zero matches
                    ' or two matches for ID 7 both set the key-93992 column to DBNull and write
                    ' the row back.
                    If dt.Rows.Count > 1 Or dt.Rows.Count = 0 Then
                        drow(ResourceStrings.LookupString(93992)) = DBNull.Value
                        objJTSchriftweg.DatensatzAktualisieren(drow, Nothing)
                    End If
                End If
            Next
        Catch ex As Exception
            ' Any exception in any pass skips all remaining passes. The exception goes to jvErr
            ' and the method returns False.
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            vx = False
        End Try
        Return vx
    End Function

End Module
