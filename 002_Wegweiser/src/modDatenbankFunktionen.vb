' Keeps the organisation and company tables usable and converts rows from an older table layout.
' Ebenenkorrigieren rewrites UOrg level numbers until each row sits one level below its parent.
' Two functions, one using Basisklassen and one using lorreVel, create a default root row and a
' default Unternehmensdaten row when these are missing. The DokKopie row for the Mitnahme folder
' is copied into My.Settings by MitnahmeordnerPruefen and written back by
' MitnahmeordnerInDBSpeichern. Alt_Datensatzügt relies on the module fields: tabMapping must be
' loaded before any Rgw table is converted, and it sets bZeitOhneDatum.
Imports Basisklassen

Partial Module modDatenbankFunktionen

    '''''''''''''''''''''''' BEGINN ÜBERNAHMEDIALOG ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private Sub Ebenenkorrigieren()
        ' Sets UEbenenNr to the parent's UEbenenNr plus one for each row whose UParentNr matches
        ' some row's UOrgNr. Rows with no matching parent keep their level.
        Dim bFertig As Boolean
        Dim bGefunden As Boolean
        Dim rowParent As DataRow = Nothing
        bFertig = False
        Dim iEbene As Integer
        Dim iParent As Integer
        Dim iTyp As Integer
        Dim objZeile As Object
        Dim dbUOrg As Basisklassen.DatenbankDaten
        Dim rowOrg As DataRow
        Dim iIndex As Integer

        Try
            dbUOrg = New Basisklassen.DatenbankDaten("UOrg", Basisklassen.Globales.Datenbank, False)
            ' The For Each below makes one pass over all rows; a correction sets bFertig back to
            ' False, so a further pass is started.
            While Not bFertig
                bFertig = True
                For Each rowOrg In dbUOrg.DatenZeilen
                    iEbene = Integer.Parse(rowOrg("UEbenenNr").ToString)
                    iParent = Integer.Parse(rowOrg("UParentNr").ToString)
                    iTyp = Integer.Parse(rowOrg("UTyp").ToString)
                    ' The empty Then branch skips rows with UParentNr 0 and a non-zero UTyp. A
                    ' UTyp 0 row with parent 0 is still searched, so it only changes if some row
                    ' has UOrgNr 0.
                    If iParent = 0 And Not iTyp = 0 Then
                    Else
                        bGefunden = False
                        ' A linear search over all rows, where the first row with a matching
                        ' UOrgNr counts as the parent.
                        For iIndex = 0 To dbUOrg.DatenZeilen.Count - 1
                            rowParent = dbUOrg.DatenZeilen()(iIndex)
                            If iParent = Integer.Parse(rowParent("UOrgNr").ToString) Then
                                bGefunden = True
                                Exit For
                            End If
                        Next
                        ' Example: the parent has level 2 and the child has level 5, so the child
                        ' becomes 3. Children of that child are fixed later in this pass or in the
                        ' next one.
                        If bGefunden AndAlso iEbene <> Integer.Parse(rowParent("UEbenenNr").ToString) + 1 Then
                            rowOrg("UEbenenNr") = Integer.Parse(rowParent("UEbenenNr").ToString) + 1
                            objZeile = rowOrg
                            ' Each correction is written to the database at once, so rows already
                            ' fixed stay fixed even if a later row throws.
                            dbUOrg.DatensatzAktualisieren(objZeile, Nothing)
                            bFertig = False
                        End If
                    End If
                Next
            End While
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure a root UOrg row (UTyp 0) and one Unternehmensdaten row exist, using Basisklassen
    ''' on Globales.Datenbank. Returns True only when both checks finish. A failure in the first
    ''' check returns False without trying the second.
    ''' </summary>
    Public Function InKonvFirmaInDatenbankAnlegen() As Boolean
        Dim objZeile As Object

        Try
            ' The data is loaded with a key of UTyp = 0, so DatenViewZeilen counts only root rows,
            ' and any other UOrg rows do not stop the insert.
            Dim dbUOrg As New Basisklassen.DatenbankDaten("UOrg", Basisklassen.Globales.Datenbank, New Basisklassen.KeyWerte(New Basisklassen.DatenbankSpalte("UTyp", 0, DbType.VarNumeric)), "")
            If dbUOrg.DatenViewZeilen.Count = 0 Then
                Dim rowNeu As DataRow = dbUOrg.NeuerDatensatz
                ' The new root has no parent, level 0 and position 1. These are the values
                ' Ebenenkorrigieren treats as a top-level start.
                rowNeu("UParentNr") = 0
                rowNeu("UEbenenNr") = 0
                rowNeu("UName") = "Neue Firma"
                rowNeu("UReihenfolge") = 1
                rowNeu("UTyp") = 0
                objZeile = rowNeu
                dbUOrg.DatensatzEinfügen(objZeile, Nothing, False)
            End If
        Catch ex As Exception
            Return False
        End Try

        Try
            Dim dbFirma As New Basisklassen.DatenbankDaten("Unternehmensdaten", Basisklassen.Globales.Datenbank, False)
            If dbFirma.DatenZeilen.Count = 0 Then
                Dim rowNeu As DataRow = dbFirma.NeuerDatensatz
                rowNeu("Firma") = "Neue Firma"
                rowNeu("Inhaber") = ""
                rowNeu("TBGNr") = ""
                rowNeu("Strasse") = ""
                rowNeu("PLZ") = ""
                rowNeu("Ort") = ""
                rowNeu("aktBearbeiter") = 0
                rowNeu("aktBaustelle") = 0
                objZeile = rowNeu
                dbFirma.DatensatzEinfügen(objZeile, Nothing, False)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function FirmaInDatenbankAnlegen() As Boolean
        ' Does the same as InKonvFirmaInDatenbankAnlegen through lorreVel.DBDaten on
        ' modMain.NeuDatenBank. One DBDaten object serves both queries.
        Dim dbFirma As lorreVel.DBDaten = New lorreVel.DBDaten(modMain.NeuDatenBank)

        Try
            dbFirma.HoleDaten("Select * from UOrg where UTyp = 0", True, False)
            If dbFirma.AnzahlZeilen = 0 Then
                Dim rowNeu As DataRow = dbFirma.Tabelle.NewRow
                rowNeu("UParentNr") = 0
                rowNeu("UEbenenNr") = 0
                rowNeu("UName") = "Neue Firma"
                rowNeu("UReihenfolge") = 1
                rowNeu("UTyp") = 0
                dbFirma.Tabelle.Rows.Add(rowNeu)
                dbFirma.Speichern("", Nothing)
            End If
        Catch ex As Exception
            Return False
        End Try

        Try
            ' HoleDaten replaces the loaded table, so Tabelle.NewRow below gets the
            ' Unternehmensdaten columns, not the UOrg columns.
            dbFirma.HoleDaten("Select * from Unternehmensdaten", True, False)
            If dbFirma.AnzahlZeilen = 0 Then
                Dim rowNeu As DataRow = dbFirma.Tabelle.NewRow
                rowNeu("Firma") = "Neue Firma"
                rowNeu("Inhaber") = ""
                rowNeu("TBGNr") = ""
                rowNeu("Strasse") = ""
                rowNeu("PLZ") = ""
                rowNeu("Ort") = ""
                rowNeu("aktBearbeiter") = 0
                rowNeu("aktBaustelle") = 0
                dbFirma.Tabelle.Rows.Add(rowNeu)
                dbFirma.Speichern("", Nothing)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#Region "Bearbeitung Mitnahme - Ordner Aktualisierung"

    ''' <summary>
    ''' Copies the folder path and active flag from the first DokKopie row into My.Settings. If
    ''' there is no row, both settings are reset.
    ''' </summary>
    Public Sub MitnahmeordnerPruefen()
        Try
            Dim dbMno As lorreVel.DBDaten = New lorreVel.DBDaten(modMain.NeuDatenBank) 'SQL 05.06.2006
            dbMno.HoleDaten("Select * from DokKopie", True, False)
            If dbMno.AnzahlZeilen > 0 Then
                If dbMno.Tabelle.Rows(0).Item("OrdnerPfadAbs") IsNot DBNull.Value Then
                    ' The stored path is taken only if the folder exists. Otherwise the setting is
                    ' cleared, so a missing folder is never kept as the current path.
                    If (modMain.FolderExists(dbMno.Tabelle.Rows(0).Item("OrdnerPfadAbs").ToString) = False) Then
                        My.Settings.globMnoPath = Nothing
                    Else
                        My.Settings.globMnoPath = dbMno.Tabelle.Rows(0).Item("OrdnerPfadAbs").ToString
                    End If
                End If
                ' A null column leaves the matching setting as it was. Only the exact text "aktiv"
                ' turns the flag on, and any other text turns it off.
                If dbMno.Tabelle.Rows(0).Item("KopieOrdner") IsNot DBNull.Value Then
                    If dbMno.Tabelle.Rows(0).Item("KopieOrdner").ToString = "aktiv" Then
                        My.Settings.globMnoAktiv = True
                    Else
                        My.Settings.globMnoAktiv = False
                    End If
                End If
            Else
                My.Settings.globMnoPath = Nothing
                My.Settings.globMnoAktiv = False
            End If

            ' Settings are saved in both the found and the empty branch.
            My.Settings.Save()
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the OrdnerPfadAbs text of the first DokKopie row. Unlike MitnahmeordnerPruefen it
    ''' does not check whether the folder exists. It returns Nothing when the table has no rows or
    ''' the column cannot be read.
    ''' </summary>
    Public Function MitnahmeordnerAuslesen() As String
        Dim sMno As String = Nothing

        Try
            Dim dbMno As New Basisklassen.DatenbankDaten("DokKopie", Basisklassen.Globales.Datenbank, False)
            If dbMno.DatenZeilen.Count > 0 Then
                Try
                    sMno = dbMno.DatenZeilen()(0).Item("OrdnerPfadAbs").ToString
                Catch ex As Exception
                    sMno = Nothing
                End Try
            Else
                sMno = Nothing
            End If
        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try

        Return sMno
    End Function

    ''' <summary>
    ''' Writes the two My.Settings values and meinRechnername back to DokKopie. It updates the first
    ''' row if there is one and inserts a row otherwise. The load on the next lines sits outside any
    ''' Try, so errors there reach the caller.
    ''' </summary>
    Public Function MitnahmeordnerInDBSpeichern() As Boolean
        Dim dbMno As lorreVel.DBDaten = New lorreVel.DBDaten(modMain.NeuDatenBank) 'SQL 05.06.2006
        dbMno.HoleDaten("Select * from DokKopie", True, False)
        If dbMno.AnzahlZeilen > 0 Then
            Try
                dbMno.Tabelle.Rows(0).Item("OrdnerPfadAbs") = My.Settings.globMnoPath
                If My.Settings.globMnoAktiv = True Then
                    dbMno.Tabelle.Rows(0).Item("KopieOrdner") = "aktiv"
                Else
                    dbMno.Tabelle.Rows(0).Item("KopieOrdner") = "nichtAktiv"
                End If
                dbMno.Tabelle.Rows(0).Item("RechnerName") = meinRechnername
                dbMno.Speichern("", Nothing)

                ' A failure while writing this row is logged and ends in Return False.
                Return True
            Catch ex As Exception
                lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "0")
            End Try
        Else

            Try ' Neu angelegt
                Dim rowNeu As DataRow = dbMno.Tabelle.NewRow
                rowNeu("OrdnerPfadAbs") = My.Settings.globMnoPath
                ' A new row starts as "aktiv" or "nichtAktiv" according to globMnoAktiv.
                rowNeu("KopieOrdner") = If(My.Settings.globMnoAktiv, "aktiv", "nichtAktiv")
                ' OrdnerPfadRel is set only when the row is created. Updates leave it untouched.
                rowNeu("OrdnerPfadRel") = Nothing
                rowNeu("RechnerName") = meinRechnername
                dbMno.Tabelle.Rows.Add(rowNeu)
                dbMno.Speichern("", Nothing)

                Return True
            Catch ex As Exception
                lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "0")
            End Try

        End If

        Return False
    End Function

#End Region

    ''' <summary>
    ''' Adjusts a row that was already converted, choosing the rule by the name of the source table.
    ''' Only NeueDatenZeile is read and changed, in place.
    ''' </summary>
    Private Sub Alt_Datensatzügt(ByVal Mapping As TabellenMapping, ByVal AlteDatenZeile As DataRow, ByRef NeueDatenZeile As DataRow)
        Try
            If Mapping.QuellTabelleName = "Baustellen" Then
                NeueDatenZeile("Typ") = 1
            ElseIf Mapping.QuellTabelleName = "Arbeitsbereiche" Then
                NeueDatenZeile("Typ") = 6
            ElseIf Mapping.QuellTabelleName = "GSUOrg" Then
                ' The integer and decimal parts are joined with a comma as text. For example,
                ' MengeArbeitsplatz 3 and NachkommaMengeAP 5 give "3,5". If both are null the
                ' result is an empty string. Jahresmenge below follows the same rule.
                If (NeueDatenZeile("MengeArbeitsplatz") IsNot DBNull.Value) Or (NeueDatenZeile("NachkommaMengeAP") IsNot DBNull.Value) Then
                    If NeueDatenZeile("NachkommaMengeAP") Is DBNull.Value Then
                        NeueDatenZeile("Menge") = NeueDatenZeile("MengeArbeitsplatz")
                    Else
                        NeueDatenZeile("Menge") = NeueDatenZeile("MengeArbeitsplatz").ToString & "," & NeueDatenZeile("NachkommaMengeAP").ToString
                    End If
                Else
                    NeueDatenZeile("Menge") = ""
                End If
                If (NeueDatenZeile("Jahresverbrauch") IsNot DBNull.Value) Or (NeueDatenZeile("NachKommaJahrVerb") IsNot DBNull.Value) Then
                    If NeueDatenZeile("NachKommaJahrVerb") Is DBNull.Value Then
                        NeueDatenZeile("Jahresmenge") = NeueDatenZeile("Jahresverbrauch")
                    Else
                        NeueDatenZeile("Jahresmenge") = NeueDatenZeile("Jahresverbrauch").ToString & "," & NeueDatenZeile("NachKommaJahrVerb").ToString
                    End If
                Else
                    NeueDatenZeile("Jahresmenge") = ""
                End If
            ElseIf Mapping.QuellTabelleName = "Schulung" Then
                If NeueDatenZeile("Thema") Is DBNull.Value Then NeueDatenZeile("Thema") = ""

                Dim dummy() As String = New String() {}
                Dim tmpDate As String = Nothing
                Dim tmpTime As String = Nothing

                If NeueDatenZeile("BeginnDat") IsNot DBNull.Value Then
                    ' The text up to the first space of BeginnDat is kept as the date part.
                    dummy = Split(NeueDatenZeile("BeginnDat").ToString, " ")
                    tmpDate = dummy(0)
                End If
                If NeueDatenZeile("BeginnZeit") IsNot DBNull.Value Then
                    dummy = Split(NeueDatenZeile("BeginnZeit").ToString, " ")
                    ' The second space-separated part of BeginnZeit is taken as the time. For
                    ' example, BeginnDat "D X" and BeginnZeit "Y T" become "D T". If BeginnZeit
                    ' has no space, the index fails, the error is logged and the rest of this row
                    ' is skipped.
                    tmpTime = dummy(1)
                End If
                ' In VB, comparing a String to Nothing with = is also true for an empty string, so
                ' an empty date part counts as missing.
                If tmpDate = Nothing Then
                    NeueDatenZeile("BeginnDat") = DBNull.Value
                Else
                    NeueDatenZeile("BeginnDat") = tmpDate & " " & tmpTime
                End If
                ' A time without a date is flagged because BeginnDat was just set to null, which
                ' drops that time.
                If (tmpDate = Nothing) And Not (tmpTime = Nothing) Then
                    bZeitOhneDatum = True
                End If
                ' Both parts are cleared so the end values cannot inherit the begin values.
                tmpTime = Nothing
                tmpDate = Nothing

                If NeueDatenZeile("EndeDat") IsNot DBNull.Value Then
                    dummy = Split(NeueDatenZeile("EndeDat").ToString, " ")
                    tmpDate = dummy(0)
                End If
                If NeueDatenZeile("EndeZeit") IsNot DBNull.Value Then
                    dummy = Split(NeueDatenZeile("EndeZeit").ToString, " ")
                    tmpTime = dummy(1)
                End If
                If tmpDate = Nothing Then
                    NeueDatenZeile("EndeDat") = DBNull.Value
                Else
                    NeueDatenZeile("EndeDat") = tmpDate & " " & tmpTime
                End If
                If (tmpDate = Nothing) And Not (tmpTime = Nothing) Then
                    bZeitOhneDatum = True
                End If
            ElseIf Mapping.QuellTabelleName = "Personal" Then
                If NeueDatenZeile("Vorname") Is DBNull.Value Then NeueDatenZeile("Vorname") = ""
                If NeueDatenZeile("Nachname") Is DBNull.Value Then NeueDatenZeile("Nachname") = ""
            ElseIf Mapping.QuellTabelleName = "Referent" Then
                If NeueDatenZeile("RefNachname") Is DBNull.Value Then NeueDatenZeile("RefNachname") = ""
                If NeueDatenZeile("RefVorname") Is DBNull.Value Then NeueDatenZeile("RefVorname") = ""
            ElseIf Mapping.QuellTabelleName = "Unfallstatistik" Then
                If NeueDatenZeile("Nachname") Is DBNull.Value Then NeueDatenZeile("Nachname") = ""
                If NeueDatenZeile("Vorname") Is DBNull.Value Then NeueDatenZeile("Vorname") = ""
            ElseIf Mapping.QuellTabelleName = "SFaMassRgw" Then
                ' The old key is replaced by the LinkNr of the row that tabMapping.Zeile returns
                ' for it. If tabMapping is not loaded, the error is logged and the key stays as it
                ' was. The two branches below work the same way.
                NeueDatenZeile("Rgw_Id") = tabMapping.Zeile(NeueDatenZeile("Rgw_Id")).Item("LinkNr")
            ElseIf Mapping.QuellTabelleName = "ASGefRgw" Then
                NeueDatenZeile("ASRgwNr") = tabMapping.Zeile(NeueDatenZeile("ASRgwNr")).Item("LinkNr")
            ElseIf Mapping.QuellTabelleName = "TSMassRgw" Then
                NeueDatenZeile("TSRgwNr") = tabMapping.Zeile(NeueDatenZeile("TSRgwNr")).Item("LinkNr")
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, "0")
        End Try
    End Sub

    ''' <summary>
    ''' Set to True by the Schulung conversion when a time had no date. No shown code resets it to
    ''' False.
    ''' </summary>
    Private bZeitOhneDatum As Boolean
    ''' <summary>
    ''' Stored in the RechnerName column of DokKopie by MitnahmeordnerInDBSpeichern.
    ''' </summary>
    Private meinRechnername As String
    ''' <summary>
    ''' Lookup table from old keys to LinkNr, used for the Rgw columns in Alt_Datensatzügt.
    ''' </summary>
    Private tabMapping As DatenbankDaten

End Module
