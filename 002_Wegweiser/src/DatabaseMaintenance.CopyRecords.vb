' Copies single database rows into new rows of the same table and gives each copy a name from
' BuildUniqueVersionName; it also builds a status text for a record, reads the logged-in user id,
' formats a person name and saves a note text. Every database access uses a fresh lorreVel.DBDaten
' on AppGlobals.FDB or AppGlobals.DataConnection, calls HoleDaten with a looked-up query prefix
' plus the id, and works on row 0 of Tabelle. The copy methods share one sequence: take row 0 as
' the source, create a row with NewRow, set the name column, copy the other columns by index, add
' the row, call Speichern, then read the new key from the last row of Tabelle. Each method catches
' its own exceptions and passes them to clsJvErr.jvErr. Callers then get whatever result was set
' before the failure, mostly the initial 0, -1 or empty string.
Imports lorreVel
Imports lorreVel.JVDB

Partial Module DatabaseMaintenance
    ''' <summary>
    ''' Builds a status text for the record with this id. It returns an empty string when no row is
    ''' found, when the type column matches none of the four looked-up values, or when an error
    ''' occurs before anything is set. For the first pair of type values, an id column of the row is
    ''' checked directly against DatabaseUpdater._excludedIds and _primaryIds. For the second pair,
    ''' that id is first mapped to a related entry by a second query, and the lists are checked
    ''' against the related id instead.
    ''' </summary>
    Public Function GetRecordStatus(ByVal id As Integer) As String
        Dim sResult As String = ""

        Try
            'Wenn Datensatz-Typ = Arbeitsverfahren, Tätigkeit oder Arbeitsschutzmaßnahme
            Dim MDDaten As New lorreVel.DBDaten(AppGlobals.FDB)
            ' Only row 0 of the result is examined, so if the query returns several rows the
            ' others are ignored.
            MDDaten.HoleDaten(ResourceStrings.LookupString(320722) + id.ToString, False, False)

            If MDDaten.AnzahlZeilen > 0 Then
                If Object.Equals(MDDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(80362)), ResourceStrings.LookupString(81541)) OrElse Object.Equals(MDDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(80362)), ResourceStrings.LookupString(569360)) Then

                    ' An id on the excluded list wins: the result is a fixed looked-up text and
                    ' GetOwnerName is not called at all.
                    If DatabaseUpdater._excludedIds.Contains(CInt(MDDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(114733)).ToString())) Then
                        sResult = ResourceStrings.LookupString(269852)
                    Else
                        ' Otherwise the text from GetOwnerName is used, and a suffix is appended
                        ' when the same id is also in _primaryIds. An id that is in both lists
                        ' still gets only the fixed excluded text, because this branch is never
                        ' reached for it.
                        sResult = GetOwnerName(Integer.Parse(MDDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(114733)).ToString))
                        If DatabaseUpdater._primaryIds.Contains(CInt(MDDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(114733)).ToString())) Then
                            sResult = sResult & ResourceStrings.LookupString(78636)
                        End If
                    End If

                    'gelbe Markierung
                ElseIf (Object.Equals(MDDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(80362)), ResourceStrings.LookupString(78720))) _
                Or Object.Equals(MDDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(80362)), ResourceStrings.LookupString(270314)) Then
                    ' iTastaturSumtelMDID stays -1 unless the second query returns exactly one
                    ' row. With zero or several rows, neither list check below runs and
                    ' GetNodeStatus alone decides the text.
                    Dim MD2Daten As New lorreVel.DBDaten(AppGlobals.FDB)
                    Dim iTastaturSumtelMDID As Integer = -1
                    'Ist der Eintrag bei Baustellentastatur oder Vorbereitung1 vorhanden?
                    MD2Daten.HoleDaten(ResourceStrings.LookupString(548577) + MDDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(114733)).ToString, True, False)
                    ' The related id is read as text and converted with CInt, so a DBNull value
                    ' there throws and ends in the handler with an empty result.
                    If MD2Daten.AnzahlZeilen = 1 Then iTastaturSumtelMDID = CInt(MD2Daten.Tabelle.Rows(0)(ResourceStrings.LookupString(1777)).ToString)

                    'Ist es ein gelber Eintrag UND auf der roten Liste?
                    If iTastaturSumtelMDID > -1 Then
                        If DatabaseUpdater._excludedIds.Contains(iTastaturSumtelMDID) Then
                            sResult = ResourceStrings.LookupString(269852)
                        End If
                    End If

                    'Mitarbeitereinweisung?
                    If sResult = "" Then
                        ' Reached when the related entry was not found or is not excluded.
                        ' GetNodeStatus receives the record's own column value, not the related
                        ' id, plus the constant 2. The suffix is added only when the related id is
                        ' in _primaryIds.
                        sResult = GetNodeStatus(Integer.Parse(MDDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(114733)).ToString), 2)
                        If iTastaturSumtelMDID > -1 Then
                            'Ist es ein Eintrag, der schon mal zugefügt wurde? Dann gelb markieren
                            If DatabaseUpdater._primaryIds.Contains(iTastaturSumtelMDID) Then
                                sResult = sResult & ResourceStrings.LookupString(78636)
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any failure lands here, and sResult keeps whatever it held at that moment, for
            ' example the GetOwnerName text without its suffix.
            clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(577507), "", False, ResourceStrings.LookupString(29313))
        End Try

        Return sResult
    End Function


    ''' <summary>
    ''' Writes strText into one column of the first row found for id and saves it. When no row
    ''' matches, nothing is written and nothing is reported.
    ''' </summary>
    Public Sub UpdateRecordText(ByVal id As Integer, ByVal strText As String)
        'Funktion speichert die Notiz zu einem vorhandenen Hinweis ab
        Try
            Dim MDDaten As New lorreVel.DBDaten(AppGlobals.FDB)
            MDDaten.HoleDaten(ResourceStrings.LookupString(171073) + id.ToString, True, False)

            If MDDaten.AnzahlZeilen > 0 Then
                'Eintrag zur Notiz hinzufügen. benötigte Spalte in HaupatdatenDB erstellt!
                MDDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(1783)) = strText
                ' The assignment only changes the in-memory DataRow; Speichern is the step that
                ' writes it back.
                MDDaten.Speichern("", Nothing)
            End If

        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Returns the id of the logged-in user, or -1 when it cannot be determined.
    ''' </summary>
    Public Function GetCurrentUserId() As Integer
        'Funktion ermittelt den eingeloggten User
        Dim iID As Integer = -1
        Try
            ' DBType is upper-cased before the comparison. For the matching database type, the id
            ' comes from the global gSQLAktUserID without a query; for any other type it is read
            ' from a query result.
            If String.Equals(AppGlobals.FDB.DBType.ToUpper, ResourceStrings.LookupString(33196)) Then
                iID = gSQLAktUserID
            Else
                Dim MDDaten As New lorreVel.DBDaten(AppGlobals.FDB)
                MDDaten.HoleDaten(ResourceStrings.LookupString(43247), True, False)

                If MDDaten.AnzahlZeilen > 0 Then
                    ' A DBNull value leaves the result at -1 instead of letting Integer.Parse
                    ' fail. A non-numeric value still throws and also ends with -1 through the
                    ' handler.
                    If Not MDDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(34668)) Is DBNull.Value Then
                        iID = Integer.Parse(MDDaten.Tabelle.Rows(0)(ResourceStrings.LookupString(34668)).ToString)
                    End If
                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
        Return iID
    End Function

    ''' <summary>
    ''' Joins the two name parts of the row found for lAnl into one string, or returns an empty
    ''' string when no row matches. With bVornName True (the default), sN comes first, then one
    ''' separator, then sV. With False the order is reversed and a different separator is used.
    ''' Because ToString turns DBNull into an empty string, a missing part leaves only the separator
    ''' next to the other part.
    ''' </summary>
    Public Function FormatPersonName(ByVal lAnl As Integer, Optional ByVal bVornName As Boolean = True) As String
        Dim strKommentar As String = ""
        Try
            Dim MDDaten As New lorreVel.DBDaten(AppGlobals.FDB)
            MDDaten.HoleDaten(ResourceStrings.LookupString(569833) + lAnl.ToString, True, False)

            If MDDaten.AnzahlZeilen > 0 Then
                Dim mdd = MDDaten.Tabelle.Rows(0)
                Dim sV As String = Nothing
                Dim sN As String = Nothing

                'Vornamen und Nachnamen extrahieren
                sV = mdd(ResourceStrings.LookupString(12576)).ToString
                sN = mdd(ResourceStrings.LookupString(12600)).ToString

                If bVornName Then
                    strKommentar = sN & ResourceStrings.LookupString(29325) & sV
                Else
                    strKommentar = sV & ResourceStrings.LookupString(10201) & sN
                End If

            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(571349), "", False, ResourceStrings.LookupString(29313))
        End Try

        Return strKommentar
    End Function
    ''' <summary>
    ''' Copies the row for iGefMDID and returns the key of the new row, or 0 when no row is found or
    ''' an error occurs. Before the unique name is built, the text column is shortened so the copy's
    ''' value still has room for 8 more characters.
    ''' </summary>
    Public Function CopyRecordTruncatedCode(ByVal iGefMDID As Integer) As Integer
        'Funktion kopiert vorhandener Eintrag in die neue Tätigkeit / Arbeitsverfahren und hinterlegt Kopie als neuen Hinweis
        'Rückgabe ist ID (MDID) des neuen Hinweises in neuer Tätigkeit / Arbeitsverfahren

        Dim MDRowt As DataRow, MDRown As DataRow
        Dim iNewTeksize As Integer
        Dim iResult As Integer = 0

        Try
            Dim GMDDaten As New lorreVel.DBDaten(AppGlobals.FDB)
            GMDDaten.HoleDaten(ResourceStrings.LookupString(315477) & iGefMDID, True, False)

            If GMDDaten.AnzahlZeilen > 0 Then
                MDRowt = GMDDaten.Tabelle.Rows(0)
                MDRown = GMDDaten.Tabelle.NewRow()

                'Text um 8 Zeichen kuerzen
                iNewTeksize = GMDDaten.Tabelle.Columns(ResourceStrings.LookupString(13887)).MaxLength

                'Wir muessen sicher stellen, dass der Kopierte Eintarg noch Platz zum Aendern hat.
                Dim sNewText As String = MDRowt(ResourceStrings.LookupString(13887)).ToString
                ' MaxLength is the DataColumn length limit. For example, with MaxLength 40 and a
                ' 45-character text, the text is cut to 32 characters, which leaves 8 free; a
                ' 30-character text is kept as it is.
                If sNewText.Length > iNewTeksize - 8 Then
                    sNewText = sNewText.Substring(0, iNewTeksize - 8)
                End If

                MDRown(ResourceStrings.LookupString(13887)) = BuildUniqueVersionName(GMDDaten, ResourceStrings.LookupString(13887), sNewText, False, 0, True)

                ' Copying starts at column index 2, so this loop takes nothing from columns 0 and
                ' 1 of the source row.
                For z As Integer = 2 To GMDDaten.Tabelle.Columns.Count - 1
                    MDRown(z) = MDRowt(z)
                Next

                'Add Row
                GMDDaten.Tabelle.Rows.Add(MDRown)

                'Make the change in the DB
                GMDDaten.Speichern("", Nothing)
                ' The key is read from the last row of Tabelle after Speichern. This relies on the
                ' added row still being last and now holding its stored key.
                iResult = Integer.Parse(GMDDaten.Tabelle.Rows(GMDDaten.Tabelle.Rows.Count - 1)(ResourceStrings.LookupString(85257)).ToString)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return iResult
    End Function
    Public Function CopyRecordFromSecondary(ByVal iGefMDID As Integer) As Integer
        'Funktion kopiert vorhandener Eintrag in die neue Tätigkeit / Arbeitsverfahren und hinterlegt Kopie als neuen Hinweis
        'Rückgabe ist ID (MDID) des neuen Hinweises in neuer Tätigkeit / Arbeitsverfahren

        Dim MDRowt As DataRow, MDRown As DataRow
        Dim iResult As Integer = 0

        Try
            ' An id of 1 is refused with an information message and -1. This lets callers tell the
            ' refusal apart from the 0 returned for a missing row or an error.
            If iGefMDID = 1 Then
                MsgBox(ResourceStrings.LookupString(571191), MsgBoxStyle.Information, ResourceStrings.LookupString(29299))
                Return -1
            End If

            ' This method and CopyRecordAltKey read and save through AppGlobals.DataConnection
            ' rather than AppGlobals.FDB.
            Dim GMDDaten As New lorreVel.DBDaten(AppGlobals.DataConnection)
            GMDDaten.HoleDaten(ResourceStrings.LookupString(571162) & iGefMDID.ToString, True, False)

            If GMDDaten.AnzahlZeilen > 0 Then
                MDRowt = GMDDaten.Tabelle.Rows(0)
                MDRown = GMDDaten.Tabelle.NewRow()

                'Wir muessen sicher stellen, dass der Kopierte Eintarg noch Platz zum Aendern hat.
                MDRown(ResourceStrings.LookupString(359081)) = BuildUniqueVersionName(GMDDaten, ResourceStrings.LookupString(359081), MDRowt(ResourceStrings.LookupString(359081)).ToString, False, 0, False)

                ' As in the other copies, the loop begins at index 2, and the unique name set just
                ' above stays in the new row only if its column is not overwritten here.
                For z As Integer = 2 To GMDDaten.Tabelle.Columns.Count - 1
                    Dim spName As String = GMDDaten.Tabelle.Columns(z).ColumnName

                    MDRown(z) = MDRowt(z)

                Next

                'Add Row
                GMDDaten.Tabelle.Rows.Add(MDRown)

                'Make the change in the DB
                GMDDaten.Speichern("", Nothing)
                iResult = Integer.Parse(GMDDaten.Tabelle.Rows(GMDDaten.Tabelle.Rows.Count - 1)(ResourceStrings.LookupString(244163)).ToString)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return iResult
    End Function

    ''' <summary>
    ''' Uses the same copy sequence as CopyRecordFromSecondary on AppGlobals.DataConnection, but has
    ''' no check for id 1, so any id is copied. It returns the new row's key, or 0.
    ''' </summary>
    Public Function CopyRecordAltKey(ByVal iGefMDID As Integer) As Integer
        'Funktion kopiert vorhandener Eintrag in die neue Tätigkeit / Arbeitsverfahren und hinterlegt Kopie als neuen Hinweis
        'Rückgabe ist ID (MDID) des neuen Hinweises in neuer Tätigkeit / Arbeitsverfahren

        Dim MDRowt As DataRow, MDRown As DataRow
        Dim iResult As Integer = 0

        Try
            Dim GMDDaten As New lorreVel.DBDaten(AppGlobals.DataConnection)
            GMDDaten.HoleDaten(ResourceStrings.LookupString(571238) & iGefMDID.ToString, True, False)

            If GMDDaten.AnzahlZeilen > 0 Then
                MDRowt = GMDDaten.Tabelle.Rows(0)
                MDRown = GMDDaten.Tabelle.NewRow()

                'Wir muessen sicher stellen, dass der Kopierte Eintarg noch Platz zum Aendern hat.
                MDRown(ResourceStrings.LookupString(571202)) = BuildUniqueVersionName(GMDDaten, ResourceStrings.LookupString(571202), MDRowt(ResourceStrings.LookupString(571202)).ToString, False, 0, False)

                For z As Integer = 2 To GMDDaten.Tabelle.Columns.Count - 1
                    Dim spName As String = GMDDaten.Tabelle.Columns(z).ColumnName

                    MDRown(z) = MDRowt(z)

                Next

                'Add Row
                GMDDaten.Tabelle.Rows.Add(MDRown)

                'Make the change in the DB
                GMDDaten.Speichern("", Nothing)
                iResult = Integer.Parse(GMDDaten.Tabelle.Rows(GMDDaten.Tabelle.Rows.Count - 1)(ResourceStrings.LookupString(511442)).ToString)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return iResult
    End Function

    ''' <summary>
    ''' Copies the row found for iGefMDID in FDB. The copy gets a unique value in the same looked-up
    ''' column that FormatPersonName reads as sV. The returned key column is the same one that
    ''' CopyRecordShiftDates copies into its link rows.
    ''' </summary>
    Public Function CopyRecordWithKey(ByVal iGefMDID As Integer) As Integer
        'Funktion kopiert vorhandener Eintrag als neuen Hinweis in neuer ABP-Arbeitsschutzmaßnahme
        'Rückgabe ist ID (MDID) des neuen Hinweises in neuer Arbeitsschutzmaßnahme

        Dim MDRowt As DataRow, MDRown As DataRow
        Dim iResult As Integer = 0

        Try

            Dim MDDaten As New lorreVel.DBDaten(AppGlobals.FDB)
            MDDaten.HoleDaten(ResourceStrings.LookupString(571210) & iGefMDID.ToString, True, False)

            If MDDaten.AnzahlZeilen > 0 Then
                MDRowt = MDDaten.Tabelle.Rows(0)
                MDRown = MDDaten.Tabelle.NewRow()

                'Wir muessen sicher stellen, dass der Kopierte Eintarg noch Platz zum Aendern hat.
                MDRown(ResourceStrings.LookupString(12576)) = BuildUniqueVersionName(MDDaten, ResourceStrings.LookupString(12576), MDRowt(ResourceStrings.LookupString(12576)).ToString, False, 0, True)

                For z As Integer = 2 To MDDaten.Tabelle.Columns.Count - 1
                    Dim spName As String = MDDaten.Tabelle.Columns(z).ColumnName

                    MDRown(z) = MDRowt(z)

                Next

                'Add Row
                MDDaten.Tabelle.Rows.Add(MDRown)

                'Make the change in the DB
                MDDaten.Speichern("", Nothing)
                iResult = Integer.Parse(MDDaten.Tabelle.Rows(MDDaten.Tabelle.Rows.Count - 1)(ResourceStrings.LookupString(81017)).ToString)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return iResult
    End Function


    ''' <summary>
    ''' Unlike the other copies, this one builds no unique name and starts the loop at index 1.
    ''' Every column except index 0 is taken unchanged from the source row.
    ''' </summary>
    Public Function CopyRecordAllColumns(ByVal iGefMDID As Integer) As Integer
        'Funktion kopiert vorhandener Eintrag in die neue Tätigkeit / Arbeitsverfahren und hinterlegt Kopie als neuen Hinweis
        'Rückgabe ist Teksid des neuen Hinweises in neuer Tätigkeit / Arbeitsverfahren

        Dim MDRowt As DataRow, MDRown As DataRow
        Dim iResult As Integer = 0

        Try
            Dim MDDaten As New lorreVel.DBDaten(AppGlobals.FDB)
            ' The & operator converts iGefMDID to its string form, the same result that ToString
            ' gives in the other methods.
            MDDaten.HoleDaten(ResourceStrings.LookupString(317776) & iGefMDID, True, False)

            If MDDaten.AnzahlZeilen > 0 Then
                MDRowt = MDDaten.Tabelle.Rows(0)
                MDRown = MDDaten.Tabelle.NewRow()

                For z As Integer = 1 To MDDaten.Tabelle.Columns.Count - 1
                    MDRown(z) = MDRowt(z)
                Next

                'Add Row
                MDDaten.Tabelle.Rows.Add(MDRown)

                'Make the change in the DB
                MDDaten.Speichern("", Nothing)
                iResult = Integer.Parse(MDDaten.Tabelle.Rows(MDDaten.Tabelle.Rows.Count - 1)(ResourceStrings.LookupString(325323)).ToString)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return iResult
    End Function

    ''' <summary>
    ''' The name of the copy is built from the source value of one column, checked for uniqueness
    ''' against a second column name, and stored in a third. All three are separate lookups, so
    ''' changing one of them does not change the others.
    ''' </summary>
    Public Function CopyRecordWithUpdatedName(ByVal iGefMDID As Integer) As Integer
        'Funktion kopiert vorhandener Eintrag in die neue Tätigkeit / Arbeitsverfahren und hinterlegt Kopie als neuen Hinweis
        'Rückgabe ist Teksid des neuen Hinweises in neuer Tätigkeit / Arbeitsverfahren

        Dim MDRowt As DataRow, MDRown As DataRow
        Dim iResult As Integer = 0

        Try
            Dim MDDaten As New lorreVel.DBDaten(AppGlobals.FDB)
            MDDaten.HoleDaten(ResourceStrings.LookupString(570515) & iGefMDID.ToString, True, False)

            If MDDaten.AnzahlZeilen > 0 Then
                MDRowt = MDDaten.Tabelle.Rows(0)
                MDRown = MDDaten.Tabelle.NewRow()

                MDRown(ResourceStrings.LookupString(78898)) = BuildUniqueVersionName(MDDaten, ResourceStrings.LookupString(570595), MDRowt(ResourceStrings.LookupString(62182)).ToString, False, 0, True)

                For z As Integer = 2 To MDDaten.Tabelle.Columns.Count - 1
                    MDRown(z) = MDRowt(z)
                Next

                'Add Row
                MDDaten.Tabelle.Rows.Add(MDRown)

                'Make the change in the DB
                MDDaten.Speichern("", Nothing)
                ' The result is read from yet another looked-up column of the last row, after
                ' saving.
                iResult = Integer.Parse(MDDaten.Tabelle.Rows(MDDaten.Tabelle.Rows.Count - 1)(ResourceStrings.LookupString(79798)).ToString)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return iResult
    End Function

    Public Function CopyRecordWithNotice(ByVal iGefMDID As Integer) As Integer
        'Funktion kopiert vorhandener Eintrag in die neue Tätigkeit / Arbeitsverfahren und hinterlegt Kopie als neuen Hinweis
        'Rückgabe ist ID (MDID) des neuen Hinweises in neuer Tätigkeit / Arbeitsverfahren
        Dim MDRowt As DataRow, MDRown As DataRow
        Dim iResult As Integer = 0

        Try
            ' When AppGlobals.TableNames.ShowWelcomeScreen is set, frmArbKophinweis is shown
            ' modally before anything is read. The copy starts only after the dialog closes,
            ' whatever the user chose, and Using disposes the form.
            If AppGlobals.TableNames.ShowWelcomeScreen Then
                Using formarbkophinweis = New Wegweiser.frmArbKophinweis()
                    formarbkophinweis.ShowDialog()
                End Using
            End If

            Dim MDDaten As New lorreVel.DBDaten(AppGlobals.FDB)
            MDDaten.HoleDaten(ResourceStrings.LookupString(570600) & iGefMDID.ToString, True, False)

            If MDDaten.AnzahlZeilen > 0 Then
                MDRowt = MDDaten.Tabelle.Rows(0)
                MDRown = MDDaten.Tabelle.NewRow()

                'Wir muessen sicher stellen, dass der Kopierte Eintarg noch Platz zum Aendern hat.
                MDRown(ResourceStrings.LookupString(77981)) = BuildUniqueVersionName(MDDaten, ResourceStrings.LookupString(325753), MDRowt(ResourceStrings.LookupString(77981)).ToString, False, 0, True)

                For z As Integer = 2 To MDDaten.Tabelle.Columns.Count - 1
                    MDRown(z) = MDRowt(z)
                Next

                'Add Row
                MDDaten.Tabelle.Rows.Add(MDRown)

                'Make the change in the DB
                MDDaten.Speichern("", Nothing)
                iResult = Integer.Parse(MDDaten.Tabelle.Rows(MDDaten.Tabelle.Rows.Count - 1)(ResourceStrings.LookupString(333542)).ToString)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return iResult

    End Function

    ''' <summary>
    ''' Follows the same copy sequence. The unique name is built from one column's source value and
    ''' stored in a different column, and the result is read from a third.
    ''' </summary>
    Public Function CopyRecordWithSuffix(ByVal iGefMDID As Integer) As Integer
        'Funktion kopiert vorhandener Eintrag in die neue Tätigkeit / Arbeitsverfahren und hinterlegt Kopie als neuen Hinweis
        'Rückgabe ist ID (MDID) des neuen Hinweises in neuer Tätigkeit / Arbeitsverfahren

        Dim MDRowt As DataRow, MDRown As DataRow
        Dim iResult As Integer = 0

        Try
            Dim MDDaten As New lorreVel.DBDaten(AppGlobals.FDB)
            MDDaten.HoleDaten(ResourceStrings.LookupString(570418) & iGefMDID.ToString, True, False)

            If MDDaten.AnzahlZeilen > 0 Then
                MDRowt = MDDaten.Tabelle.Rows(0)
                MDRown = MDDaten.Tabelle.NewRow()

                'Wir muessen sicher stellen, dass der Kopierte Eintarg noch Platz zum Aendern hat.
                MDRown(ResourceStrings.LookupString(570370)) = BuildUniqueVersionName(MDDaten, ResourceStrings.LookupString(570486), MDRowt(ResourceStrings.LookupString(570486)).ToString, False, 0, True)

                For z As Integer = 2 To MDDaten.Tabelle.Columns.Count - 1
                    MDRown(z) = MDRowt(z)
                Next

                'Add Row
                MDDaten.Tabelle.Rows.Add(MDRown)

                'Make the change in the DB
                MDDaten.Speichern("", Nothing)
                iResult = Integer.Parse(MDDaten.Tabelle.Rows(MDDaten.Tabelle.Rows.Count - 1)(ResourceStrings.LookupString(570490)).ToString)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return iResult
    End Function

    ''' <summary>
    ''' Follows the same copy sequence but returns nothing. Callers get no key for the new row, and
    ''' errors only reach clsJvErr.jvErr.
    ''' </summary>
    Public Sub CloneRecord(ByVal id As Integer)
        'Funktion kopiert vorhandener Eintrag und hinterlegt die Kopie als neuen Eintrag
        Try
            Dim MDDaten As New lorreVel.DBDaten(AppGlobals.FDB)

            MDDaten.HoleDaten(ResourceStrings.LookupString(570916) & id.ToString, True, False)
            If MDDaten.AnzahlZeilen > 0 Then

                Dim MDRowt As DataRow = MDDaten.Tabelle.Rows(0)
                Dim MDRown = MDDaten.Tabelle.NewRow()

                MDRown(ResourceStrings.LookupString(78865)) = BuildUniqueVersionName(MDDaten, ResourceStrings.LookupString(78865), MDRowt(ResourceStrings.LookupString(78865)).ToString, False, 0, True)

                For z As Integer = 2 To MDDaten.Tabelle.Columns.Count - 1
                    MDRown(z) = MDRowt(z)
                Next

                'Add Row
                MDDaten.Tabelle.Rows.Add(MDRown)
                'Make the change in the DB
                MDDaten.Speichern("", Nothing)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same copy sequence and returns the looked-up key column of the new row, or 0
    ''' when the row is missing or an error occurs.
    ''' </summary>
    Public Function CopyRecordReturnId(ByVal iGefMDID As Integer) As Integer
        'Funktion kopiert vorhandener Eintrag in die neue Tätigkeit / Arbeitsverfahren und hinterlegt Kopie als neuen Hinweis
        'Rückgabe ist Teksid des neuen Hinweises in neuer Tätigkeit / Arbeitsverfahren

        Dim MDRowt As DataRow, MDRown As DataRow
        Dim iResult As Integer = 0

        Try
            Dim MDDaten As New lorreVel.DBDaten(AppGlobals.FDB)
            MDDaten.HoleDaten(ResourceStrings.LookupString(570479) & iGefMDID.ToString, True, False)

            If MDDaten.AnzahlZeilen > 0 Then
                MDRowt = MDDaten.Tabelle.Rows(0)
                MDRown = MDDaten.Tabelle.NewRow()

                'Wir muessen sicher stellen, dass der Kopierte Eintarg noch Platz zum Aendern hat.
                MDRown(ResourceStrings.LookupString(240820)) = BuildUniqueVersionName(MDDaten, ResourceStrings.LookupString(240820), MDRowt(ResourceStrings.LookupString(240820)).ToString, False, 0, True)

                For z As Integer = 2 To MDDaten.Tabelle.Columns.Count - 1
                    MDRown(z) = MDRowt(z)
                Next

                'Add Row
                MDDaten.Tabelle.Rows.Add(MDRown)

                'Make the change in the DB
                MDDaten.Speichern("", Nothing)
                iResult = Integer.Parse(MDDaten.Tabelle.Rows(MDDaten.Tabelle.Rows.Count - 1)(ResourceStrings.LookupString(241406)).ToString)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return iResult
    End Function


    ''' <summary>
    ''' Follows the same copy sequence without returning a key.
    ''' </summary>
    Public Sub CloneRecordSecondary(ByVal id As Integer)
        Try
            Dim MDDaten As New lorreVel.DBDaten(AppGlobals.FDB)

            ' Uses the same query prefix as GetRecordStatus, so for a given id it copies the same
            ' record that GetRecordStatus inspects.
            MDDaten.HoleDaten(ResourceStrings.LookupString(320722) & id.ToString, True, False)
            If MDDaten.AnzahlZeilen > 0 Then

                Dim MDRowt As DataRow = MDDaten.Tabelle.Rows(0)
                Dim MDRown = MDDaten.Tabelle.NewRow()

                MDRown(ResourceStrings.LookupString(114739)) = BuildUniqueVersionName(MDDaten, ResourceStrings.LookupString(114739), MDRowt(ResourceStrings.LookupString(114739)).ToString, False, 0, True)

                For z As Integer = 2 To MDDaten.Tabelle.Columns.Count - 1
                    MDRown(z) = MDRowt(z)
                Next

                'Add Row
                MDDaten.Tabelle.Rows.Add(MDRown)
                MDDaten.Speichern("", Nothing)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub

    Public Function CopyRecordReturnKey(ByVal id As Integer, Optional ByRef mdtexzuweis As String = "") As Integer

        ' iResult has no initializer, so it is 0 when no row is found or an error occurs.
        Dim iResult As Integer

        Try
            Dim MDDaten As New lorreVel.DBDaten(AppGlobals.FDB)

            MDDaten.HoleDaten(ResourceStrings.LookupString(200241) & id.ToString, True, False)
            If MDDaten.AnzahlZeilen > 0 Then

                Dim MDRowt As DataRow = MDDaten.Tabelle.Rows(0)
                Dim MDRown = MDDaten.Tabelle.NewRow()

                MDRown(ResourceStrings.LookupString(43860)) = BuildUniqueVersionName(MDDaten, ResourceStrings.LookupString(43860), MDRowt(ResourceStrings.LookupString(43860)).ToString, False, 0, True)
                ' mdtexzuweis receives the unique name before the copy loop and before saving. The
                ' caller therefore gets it even when Speichern later fails.
                mdtexzuweis = MDRown(ResourceStrings.LookupString(43860)).ToString
                For z As Integer = 2 To MDDaten.Tabelle.Columns.Count - 1
                    MDRown(z) = MDRowt(z)
                Next

                'Add Row
                MDDaten.Tabelle.Rows.Add(MDRown)
                'Hier Make the change in the DB
                MDDaten.Speichern("", Nothing)

                iResult = Integer.Parse(MDDaten.Tabelle.Rows(MDDaten.Tabelle.Rows.Count - 1)(ResourceStrings.LookupString(78626)).ToString)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return iResult
    End Function

    ''' <summary>
    ''' Copies a document row and, if asked, its linked rows, and can shift two date columns by
    ''' iFristInMonate months. The prompt and its checks run only when bCopyAGs is True and no month
    ''' count was passed. A passed count, or any count used with bCopyAGs False, is taken without
    ''' checks, so a negative value moves the dates back.
    ''' </summary>
    Public Function CopyRecordShiftDates(ByVal id As Integer, Optional ByVal bCopyAGs As Boolean = False, Optional ByVal iFristInMonate As Integer = 0) As Integer
        'Funktion kopiert vorhandener Eintrag in die neue UVV / Fremdfirmenunterlage
        'Rückgabe ist DOKID des neuen Hinweises in neuem Dokument

        Dim bFristFehler As Boolean = True
        ' bFristFehler stays True while the month input is acceptable. It is set False on
        ' non-numeric or non-positive input, which skips the whole copy and leaves the result at
        ' 0.
        Dim iResult As Integer = 0

        'Falls iFirstInMonate nicht übergeben wurde Benutzer fragen wie viele Monate die Frist verlängert werden soll
        Try
            If bCopyAGs Then
                If iFristInMonate = 0 Then
                    Dim sFristEingabe As String = InputBox(ResourceStrings.LookupString(570442), ResourceStrings.LookupString(570753), ResourceStrings.LookupString(2666))
                    ' IsNumeric also accepts decimal input. CInt then rounds it to the nearest
                    ' whole number, with halves going to the even number, so a value of 2.5
                    ' becomes 2.
                    If Not IsNumeric(sFristEingabe) Then
                        MsgBox(ResourceStrings.LookupString(570863))
                        bFristFehler = False
                    Else
                        iFristInMonate = CInt(sFristEingabe)
                    End If

                    If bFristFehler Then
                        ' Numeric input can still fail here. For example, 0 passes IsNumeric but
                        ' is rejected with a message.
                        If Not iFristInMonate > 0 Then
                            MsgBox(ResourceStrings.LookupString(570684))
                            bFristFehler = False
                        End If
                    End If
                End If

            End If

            If bFristFehler Then
                Dim DOKRowt As DataRow, DOKRown As DataRow
                Dim DOKDaten As New lorreVel.DBDaten(AppGlobals.FDB)
                DOKDaten.HoleDaten(ResourceStrings.LookupString(319136) & id.ToString, True, False)

                If DOKDaten.AnzahlZeilen > 0 Then
                    DOKRowt = DOKDaten.Tabelle.Rows(0)
                    DOKRown = DOKDaten.Tabelle.NewRow()

                    DOKRown(ResourceStrings.LookupString(53036)) = BuildUniqueVersionName(DOKDaten, ResourceStrings.LookupString(53036), DOKRowt(ResourceStrings.LookupString(53036)).ToString, False, 0, True)

                    ' Indexes 0 and 4 are left out of the two loops, so those columns of the new
                    ' row keep the values NewRow gives them.
                    For z As Integer = 1 To 3
                        DOKRown(z) = DOKRowt(z)
                    Next

                    For z As Integer = 5 To DOKDaten.Tabelle.Columns.Count - 1
                        DOKRown(z) = DOKRowt(z)
                    Next

                    ' With a non-zero count, two date columns are moved by that many months and
                    ' two further columns are copied explicitly. AddMonths clamps to the end of
                    ' the month: 31 January plus 1 month gives 28 or 29 February. A DBNull date
                    ' makes CDate throw before Rows.Add, so nothing is saved and 0 is returned.
                    If Not iFristInMonate = 0 Then
                        DOKRown(ResourceStrings.LookupString(80109)) = CDate(DOKRowt(ResourceStrings.LookupString(80109))).AddMonths(iFristInMonate)
                        DOKRown(ResourceStrings.LookupString(136112)) = DOKRowt(ResourceStrings.LookupString(136112))
                        DOKRown(ResourceStrings.LookupString(80090)) = CDate(DOKRowt(ResourceStrings.LookupString(80090))).AddMonths(iFristInMonate)
                        DOKRown(ResourceStrings.LookupString(136101)) = DOKRowt(ResourceStrings.LookupString(136101))
                    End If

                    'Add Row
                    DOKDaten.Tabelle.Rows.Add(DOKRown)
                    DOKDaten.Speichern("", Nothing)
                    ' iResult, read after saving, is the new document key that the link rows below
                    ' point to.
                    iResult = Integer.Parse(DOKDaten.Tabelle.Rows(DOKDaten.Tabelle.Rows.Count - 1)(ResourceStrings.LookupString(79908)).ToString)

                    If bCopyAGs Then
                        Dim AGDaten As New lorreVel.DBDaten(AppGlobals.FDB)
                        ' The link rows of the original id are loaded into the same table that the
                        ' new link rows are added to.
                        AGDaten.HoleDaten(ResourceStrings.LookupString(570627) & id.ToString, True, False)

                        Dim AGNRowt As DataRow

                        ' The For upper bound is evaluated once, so rows added inside the loop are
                        ' not visited again. Each original link row gets exactly one new row,
                        ' holding iResult as its document key and the same value in the other
                        ' looked-up column.
                        For z As Integer = 0 To AGDaten.Tabelle.Rows.Count - 1
                            AGNRowt = AGDaten.Tabelle.NewRow()
                            AGNRowt(ResourceStrings.LookupString(79908)) = iResult
                            AGNRowt(ResourceStrings.LookupString(81017)) = AGDaten.Tabelle.Rows(z)(ResourceStrings.LookupString(81017))
                            AGDaten.Tabelle.Rows.Add(AGNRowt)
                        Next
                        ' All new link rows are saved in one call. If this fails after the
                        ' document copy was saved, the copy remains, the error goes to the
                        ' handler, and iResult is still returned.
                        AGDaten.Speichern("", Nothing)

                    End If

                End If
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

        Return iResult
    End Function

    ''' <summary>
    ''' Follows the same copy sequence as the other clone methods on its own looked-up query and
    ''' name column, and returns no key.
    ''' </summary>
    Public Sub CloneRecordTertiary(ByVal id As Integer)
        'Funktion kopiert vorhandener Eintrag in die neue Tätigkeit / Arbeitsverfahren und hinterlegt Kopie als neuen Hinweis
        Try
            Dim MDDaten As New lorreVel.DBDaten(AppGlobals.FDB)

            MDDaten.HoleDaten(ResourceStrings.LookupString(569685) & id.ToString, True, False)
            If MDDaten.AnzahlZeilen > 0 Then

                Dim MDRowt As DataRow = MDDaten.Tabelle.Rows(0)
                Dim MDRown = MDDaten.Tabelle.NewRow()

                MDRown(ResourceStrings.LookupString(365597)) = BuildUniqueVersionName(MDDaten, ResourceStrings.LookupString(365597), MDRowt(ResourceStrings.LookupString(365597)).ToString, False, 0, True)

                For z As Integer = 2 To MDDaten.Tabelle.Columns.Count - 1
                    MDRown(z) = MDRowt(z)
                Next

                'Add Row
                MDDaten.Tabelle.Rows.Add(MDRown)
                MDDaten.Speichern("", Nothing)
            End If
        Catch ex As Exception
            clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try
    End Sub
End Module
