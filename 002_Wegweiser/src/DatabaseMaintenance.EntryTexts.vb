' Maintenance routines and small lookup helpers for the application database.
' ImportDistinctEntries copies rows from a source query into a parent table and a child table,
' creating one parent per distinct ID and linking each child to the parent created most recently.
' UpdateLinkedRows later rewrites the key column of every parent row through two chained lookups,
' or clears it. Most Get functions run one query made of a resource-string prefix plus an ID and
' read one column of the first row. They fall back to an empty string or -1 when no row matches.
' Errors are passed to lorreVel.clsJvErr.jvErr and not rethrown. GetNodeStatus also reads the main
' form's navigation tree, and the import calls it to fill each new parent row.
Partial Module DatabaseMaintenance

    ''' <summary>
    ''' Walks the filtered source rows once, in the order DbQuelle returns them. A single Try covers
    ''' the whole loop, so the first exception ends the import: a non-numeric ID, or a method query
    ''' with no rows. Rows inserted before the failure are not undone here.
    ''' </summary>
    Private Sub ImportDistinctEntries()

        Try

            ' IDs that already have a parent row in this run. A repeated ID adds only another
            ' child row, not a second parent.
            Dim StoffIDs As New List(Of Integer)

            Dim DbStoffManagement_Stoff As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(80207), Basisklassen.Globales.Datenbank, False)

            Dim DbStoffManagement_Einzelstoff As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(477633), Basisklassen.Globales.Datenbank, False)

            ' Holds the parent row created most recently. It starts as Nothing, but the first
            ' source row always has an unseen ID, so a parent exists before any child is built.
            Dim drStoff As DataRow = Nothing

            Dim drEinzelstoff As DataRow
            Dim GefahrstoffID As Integer
            Dim Zusatztext As String

            Dim DbQuelle As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(575563), Basisklassen.Globales.Datenbank, False)
            DbQuelle.SetWhereBedingung("", ResourceStrings.LookupString(569347))

            Dim Methode As String
            Dim d As Object

            Dim DbStoffManagement_Methoden As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(573993), Basisklassen.Globales.Datenbank, False)

            For Each drQuelle As DataRow In DbQuelle.DatenZeilen

                GefahrstoffID = Integer.Parse(drQuelle(ResourceStrings.LookupString(576311)).ToString)

                If Not StoffIDs.Contains(GefahrstoffID) Then

                    drStoff = DbStoffManagement_Stoff.NeuerDatensatz

                    ' Stores the source ID in the parent row. UpdateLinkedRows later reads this
                    ' same column back and replaces it.
                    drStoff(ResourceStrings.LookupString(322403)) = GefahrstoffID
                    ' A fixed value written into every parent row this import creates.
                    drStoff(ResourceStrings.LookupString(324422)) = 4

                    StoffIDs.Add(GefahrstoffID)

                    ' Requeries the method table for this ID. DatenZeilen(0) below needs at least
                    ' one matching row, or the import stops in the Catch.
                    DbStoffManagement_Methoden.SetWhereBedingung(ResourceStrings.LookupString(569457) & GefahrstoffID, "")

                    Dim ArbeitsmittelTyp As Integer = Integer.Parse(DbStoffManagement_Methoden.DatenZeilen(0)(ResourceStrings.LookupString(78626)).ToString)

                    ' Passed ByRef, so GetNodeStatus overwrites it with 2, 1 or 0 from the
                    ' tree-node colour check. The loop uses only the returned string.
                    Dim MethodeBasisID As Integer = 2

                    ' GetNodeStatus returns "" when no row matches the type ID or when its lookup
                    ' fails. That empty string is then stored in the parent row.
                    Methode = GetNodeStatus(ArbeitsmittelTyp, MethodeBasisID)

                    drStoff(ResourceStrings.LookupString(323830)) = Methode

                    d = drStoff
                    DbStoffManagement_Stoff.DatensatzEinfügen(d, Nothing, False)

                End If

                ' A child row is built for every source row, including those whose ID was already
                ' seen.
                drEinzelstoff = DbStoffManagement_Einzelstoff.NeuerDatensatz

                If drStoff IsNot Nothing Then

                    ' Links the child through a column read from drStoff, the parent created most
                    ' recently, rather than from a lookup by the current row's ID.
                    drEinzelstoff(ResourceStrings.LookupString(478661)) = drStoff(ResourceStrings.LookupString(325182))
                    drEinzelstoff(ResourceStrings.LookupString(323739)) = drQuelle(ResourceStrings.LookupString(323739))
                    drEinzelstoff(ResourceStrings.LookupString(471225)) = drQuelle(ResourceStrings.LookupString(471225))
                    drEinzelstoff(ResourceStrings.LookupString(471297)) = drQuelle(ResourceStrings.LookupString(569466))
                    drEinzelstoff(ResourceStrings.LookupString(569455)) = drQuelle(ResourceStrings.LookupString(478509))
                    drEinzelstoff(ResourceStrings.LookupString(11752)) = drQuelle(ResourceStrings.LookupString(9679))
                    drEinzelstoff(ResourceStrings.LookupString(569427)) = drQuelle(ResourceStrings.LookupString(569433))
                    ' This column is always left empty on import.
                    drEinzelstoff(ResourceStrings.LookupString(569418)) = DBNull.Value

                    ' Joins up to three optional source columns with the separator string,
                    ' skipping DBNull ones. For example, if the first is null and the others hold
                    ' "A" and "B", the text is "A", separator, "B", with no leading separator.
                    Zusatztext = ""

                    If Not drQuelle(ResourceStrings.LookupString(569779)) Is DBNull.Value Then Zusatztext = drQuelle(ResourceStrings.LookupString(569779)).ToString

                    If Not drQuelle(ResourceStrings.LookupString(569786)) Is DBNull.Value Then
                        If Zusatztext.Length > 0 Then
                            Zusatztext = Zusatztext & ResourceStrings.LookupString(58318) & drQuelle(ResourceStrings.LookupString(569786)).ToString
                        Else
                            Zusatztext = drQuelle(ResourceStrings.LookupString(569786)).ToString
                        End If
                    End If

                    If Not drQuelle(ResourceStrings.LookupString(277378)) Is DBNull.Value Then
                        If Zusatztext.Length > 0 Then
                            Zusatztext = Zusatztext & ResourceStrings.LookupString(58318) & drQuelle(ResourceStrings.LookupString(277378)).ToString
                        Else
                            Zusatztext = drQuelle(ResourceStrings.LookupString(277378)).ToString
                        End If
                    End If

                    ' An empty joined text is stored as DBNull rather than as an empty string.
                    If Zusatztext.Length > 0 Then
                        drEinzelstoff(ResourceStrings.LookupString(10815)) = Zusatztext
                    Else
                        drEinzelstoff(ResourceStrings.LookupString(10815)) = DBNull.Value
                    End If

                    d = drEinzelstoff
                    DbStoffManagement_Einzelstoff.DatensatzEinfügen(d, Nothing, False)

                End If

            Next

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Sub

    ''' <summary>
    ''' Returns True unless an exception occurs, and then returns False after reporting it. Each
    ''' parent row is handed to DatensatzAktualisieren as the loop reaches it. A failure partway
    ''' leaves the earlier rows already passed on, and the later ones untouched.
    ''' </summary>
    Private Function UpdateLinkedRows() As Boolean

        UpdateLinkedRows = True

        Try
            Dim DbStoffManagement_Stoff As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(80207), Basisklassen.Globales.Datenbank, False)

            Dim DbGefahrstoffmanagement_Stoffe As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(81541), Basisklassen.Globales.Datenbank, False)

            Dim DbStoffManagement_Methoden As New Basisklassen.DatenbankDaten(ResourceStrings.LookupString(573993), Basisklassen.Globales.Datenbank, False)

            For Each dr As DataRow In DbStoffManagement_Stoff.DatenZeilen

                ' Read before the row is changed. Both lookups below key on this old value, even
                ' though the same column is overwritten in the row further down.
                Dim GefahrstoffmanagementID As Integer = Integer.Parse(dr(ResourceStrings.LookupString(322403)).ToString)

                DbGefahrstoffmanagement_Stoffe.SetWhereBedingung(ResourceStrings.LookupString(573579) & GefahrstoffmanagementID.ToString, "")

                ' Only an exact single match is followed. Zero or several matches clear the key
                ' column in the else branch.
                If DbGefahrstoffmanagement_Stoffe.DatenZeilen.Count = 1 Then

                    ' First hop: the matched row gives a number. The same DatenbankDaten object is
                    ' then requeried by that number to fetch the replacement key.
                    Dim NeueStoffnummer As Integer = Integer.Parse(DbGefahrstoffmanagement_Stoffe.DatenZeilen(0)(ResourceStrings.LookupString(1786)).ToString)

                    DbGefahrstoffmanagement_Stoffe.SetWhereBedingung(ResourceStrings.LookupString(573571) & NeueStoffnummer.ToString, "")

                    ' Takes the first row of the second query. If that query returns nothing,
                    ' DatenZeilen(0) throws and the function returns False.
                    dr(ResourceStrings.LookupString(322403)) = DbGefahrstoffmanagement_Stoffe.DatenZeilen(0)(ResourceStrings.LookupString(1747))

                    ' The method lookup uses the old ID, matching the condition
                    ' ImportDistinctEntries used when it created the row.
                    DbStoffManagement_Methoden.SetWhereBedingung(ResourceStrings.LookupString(569457) & GefahrstoffmanagementID.ToString, "")

                    dr(ResourceStrings.LookupString(323830)) = DbStoffManagement_Methoden.DatenZeilen(0)(ResourceStrings.LookupString(240447))

                Else

                    dr(ResourceStrings.LookupString(322403)) = DBNull.Value

                End If

                ' Runs for both branches, so rows whose key was cleared are written back as well.
                Dim d As Object = dr
                DbStoffManagement_Stoff.DatensatzAktualisieren(d)

            Next

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Returns the name column and writes the minutes column into hMinuten. When no row matches,
    ''' both stay as they were: "" and the caller's hMinuten. If the minutes value cannot be
    ''' converted, for example DBNull, the error is reported and the name already assigned is still
    ''' returned.
    ''' </summary>
    Public Function GetNameAndCode(ByVal ID As Integer, Optional ByRef hMinuten As Integer = 0) As String

        GetNameAndCode = ""

        Try

            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

            db.HoleDaten(ResourceStrings.LookupString(322051) & ID.ToString, False, False)

            If db.AnzahlZeilen > 0 Then

                GetNameAndCode = db.Tabelle.Rows(0)(ResourceStrings.LookupString(1783)).ToString
                hMinuten = CInt(db.Tabelle.Rows(0)(ResourceStrings.LookupString(1669)))

            End If

            Return GetNameAndCode

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(569764), "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function


    ''' <summary>
    ''' Uses the same query as GetNameAndCode and also returns the repeat column through Wdhl. ByRef
    ''' outputs are written only when a row exists, and in order: a failing minutes conversion
    ''' leaves Wdhl unchanged.
    ''' </summary>
    Public Function GetNameWithOutputs(ByVal ID As Integer, Optional ByRef Wdhl As String = "", Optional ByRef hMinuten As Integer = 0) As String

        GetNameWithOutputs = ""

        Try

            Dim dbMittel As New lorreVel.DBDaten(AppGlobals.FDB)

            dbMittel.HoleDaten(ResourceStrings.LookupString(322051) & ID.ToString, False, False)

            If dbMittel.AnzahlZeilen > 0 Then
                GetNameWithOutputs = dbMittel.Tabelle.Rows(0)(ResourceStrings.LookupString(1783)).ToString
                hMinuten = CInt(dbMittel.Tabelle.Rows(0)(ResourceStrings.LookupString(1669)))
                Wdhl = dbMittel.Tabelle.Rows(0)(ResourceStrings.LookupString(1664)).ToString
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(569764), "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Builds "name + separator + description". The description is appended only when it is neither
    ''' DBNull nor empty. The result is assigned after the lookup, so an exception leaves the return
    ''' value at Nothing rather than "".
    ''' </summary>
    Public Function GetDisplayLabel(ByVal ID As Integer) As String

        Dim Bezeichnung As String = ""

        Try

            Dim dbInspektion As New lorreVel.DBDaten(AppGlobals.FDB)

            dbInspektion.HoleDaten(ResourceStrings.LookupString(569743) & ID, False, False)

            If dbInspektion.AnzahlZeilen > 0 Then

                Dim dr As DataRow = dbInspektion.Tabelle.Rows(0)

                Dim LKBeschreibung As String = ""

                If Not dr(ResourceStrings.LookupString(12600)) Is DBNull.Value Then LKBeschreibung = dr(ResourceStrings.LookupString(12600)).ToString

                ' A null and an empty description are treated alike here. Given name "X" and
                ' description "", the result is just "X".
                If LKBeschreibung.Length > 0 Then
                    Bezeichnung = dr(ResourceStrings.LookupString(12576)).ToString & ResourceStrings.LookupString(10201) & LKBeschreibung
                Else
                    Bezeichnung = dr(ResourceStrings.LookupString(12576)).ToString
                End If

            End If
            GetDisplayLabel = Bezeichnung

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(577507), "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Same shape as GetDisplayLabel but with its own query. It tests only for DBNull, so name "X"
    ''' with an empty description gives "X" plus the separator. The return is also assigned after
    ''' the lookup.
    ''' </summary>
    Public Function GetCombinedLabel(ByVal ID As Integer) As String

        Dim Bezeichnung As String = ""

        Try

            Dim dbInspektion As New lorreVel.DBDaten(AppGlobals.FDB)

            dbInspektion.HoleDaten(ResourceStrings.LookupString(569833) & ID.ToString, False, False)

            If dbInspektion.AnzahlZeilen > 0 Then

                Dim dr As DataRow = dbInspektion.Tabelle.Rows(0)

                If Not dr(ResourceStrings.LookupString(12600)) Is DBNull.Value Then
                    Bezeichnung = dr(ResourceStrings.LookupString(12576)).ToString & ResourceStrings.LookupString(10201) & dr(ResourceStrings.LookupString(12600)).ToString
                Else
                    Bezeichnung = dr(ResourceStrings.LookupString(12576)).ToString
                End If

            End If
            GetCombinedLabel = Bezeichnung

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, ResourceStrings.LookupString(569650), "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Builds a display text for one column of record ID. A Spalte beginning with the marker prefix
    ''' returns that prefix unchanged. Three special names are remapped to another column and
    ''' wrapped in a prefix and suffix. Any other name is looked up as it stands, with no prefix or
    ''' suffix.
    ''' </summary>
    Public Function BuildCompositeValue(ByVal ID As Integer, ByVal Spalte As String) As String

        BuildCompositeValue = ""

        Dim Text As String = ""
        Dim Tabelle As String = ""
        Dim Spalte2 As String = ""

        Dim Ergebnis As String = ""
        Dim historisch As String = ""

        Try

            ' Checked before any query. A marker column never touches the database, and the rest
            ' of Spalte after the prefix is discarded.
            Dim Tabelle2 As Boolean = Spalte.StartsWith(ResourceStrings.LookupString(115821))

            If Tabelle2 Then

                Text = ResourceStrings.LookupString(115821)

            Else

                Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

                If Spalte = ResourceStrings.LookupString(228706) Then

                    Tabelle = ResourceStrings.LookupString(569631)
                    Spalte = ResourceStrings.LookupString(80238)
                    Spalte2 = ResourceStrings.LookupString(14645)

                ElseIf Spalte = ResourceStrings.LookupString(228712) Then

                    Tabelle = ResourceStrings.LookupString(569727)
                    Spalte = ResourceStrings.LookupString(61237)
                    Spalte2 = ResourceStrings.LookupString(14645)

                ElseIf Spalte = ResourceStrings.LookupString(270314) Then

                    ' This third special name only renames the column and adds no prefix or
                    ' suffix.
                    Tabelle = ""
                    Spalte = ResourceStrings.LookupString(78720)
                    Spalte2 = ""

                End If


                ' Without an entry in FieldDefinitions no query runs. Text stays "", and the
                ' result is only Tabelle & Spalte2; for an unmapped name that is "".
                If AppGlobals.FieldDefinitions.ContainsKey(Spalte) Then

                    ' The SQL is assembled from the column name, its FieldDefinitions entry as the
                    ' source, and the ID as filter value.
                    db.HoleDaten(ResourceStrings.LookupString(186556) & Spalte & ResourceStrings.LookupString(77895) & AppGlobals.FieldDefinitions(Spalte) & ResourceStrings.LookupString(11567) & ID.ToString, False, False)

                    historisch = AppGlobals.FieldDefinitions(Spalte)

                    If db.AnzahlZeilen > 0 Then

                        ' AlternateFieldDefinitions gives the columns to read, split on a
                        ' separator. If the list holds columns a and b with values "1" and "2",
                        ' Text becomes "1", separator, "2".
                        Dim lstSpalten() As String = Split(AppGlobals.AlternateFieldDefinitions(Spalte), ResourceStrings.LookupString(19217))

                        For n As Integer = 0 To lstSpalten.Length - 1

                            Ergebnis = db.Tabelle.Rows(0)(lstSpalten(n)).ToString

                            If n = 0 Then
                                Text = Ergebnis
                            Else
                                Text = Text & ResourceStrings.LookupString(29325) & Ergebnis
                            End If

                        Next

                    End If

                End If

                ' Prefix and suffix are added even when the query found no row, so a remapped name
                ' still yields Tabelle & Spalte2.
                Text = Tabelle & Text & Spalte2

            End If

            BuildCompositeValue = Text

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Reads one column from the first matching row. It returns "" when no row matches or on error.
    ''' </summary>
    Public Function GetDescription(ByVal ID As Integer) As String

        GetDescription = ""

        Try

            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

            db.HoleDaten(ResourceStrings.LookupString(315477) & ID.ToString, False, False)

            If db.AnzahlZeilen > 0 Then
                GetDescription = db.Tabelle.Rows(0)(ResourceStrings.LookupString(13887)).ToString
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Returns a text column of the row with this ID and reports through ArbeitsmittelSichtbar a
    ''' level from the navigation tree. The level is 2 by default, 1 when the type's node has the
    ''' read-only colour, and 0 when it has the locked colour. If no row matches, the ByRef value is
    ''' left as the caller passed it.
    ''' </summary>
    Public Function GetNodeStatus(ByVal ID As Integer, Optional ByRef ArbeitsmittelSichtbar As Integer = 2) As String

        GetNodeStatus = ""

        Try

            Dim dbArbeitsmittel As New lorreVel.DBDaten(AppGlobals.FDB)

            dbArbeitsmittel.HoleDaten(ResourceStrings.LookupString(34587) & ID.ToString, False, False)

            If dbArbeitsmittel.AnzahlZeilen > 0 Then

                GetNodeStatus = dbArbeitsmittel.Tabelle.Rows(0)(ResourceStrings.LookupString(43860)).ToString

                ArbeitsmittelSichtbar = 2

                Dim dbArbeitsmittelTyp As New lorreVel.DBDaten(AppGlobals.FDB)

                ' Second query, for the type referenced by the first row. Only an exact single
                ' result is used to look up the tree node.
                dbArbeitsmittelTyp.HoleDaten(ResourceStrings.LookupString(353152) & dbArbeitsmittel.Tabelle.Rows(0)(ResourceStrings.LookupString(78626)).ToString, True, False)

                If dbArbeitsmittelTyp.AnzahlZeilen = 1 Then

                    ' Nodes.Find with True searches all descendants by key. The key is the type
                    ' row's column, as text.
                    Dim nds() As TreeNode = My.Forms.frmMain.NavigationTree.Nodes.Find(dbArbeitsmittelTyp.Tabelle.Rows(0)(ResourceStrings.LookupString(1777)).ToString, True)

                    ' No node, or several with that key, leaves the level at 2.
                    If nds.Length = 1 Then

                        If nds(0).ForeColor = DatabaseUpdater.ReadOnlyNodeColor Then
                            ArbeitsmittelSichtbar = 1
                        End If

                        ' Checked after the read-only colour, so it decides the result if both
                        ' colour values were equal.
                        If nds(0).ForeColor = DatabaseUpdater.LockedNodeColor Then
                            ArbeitsmittelSichtbar = 0
                        End If

                    End If

                End If

            End If

            Return GetNodeStatus

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Reads one column from the first matching row and returns "" when no row matches or on error.
    ''' GetAnnotation runs the same lookup prefix and reads the same column.
    ''' </summary>
    Public Function GetRemark(ByVal ID As Integer) As String

        GetRemark = ""

        Try

            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

            db.HoleDaten(ResourceStrings.LookupString(319136) & ID.ToString, False, False)

            If db.AnzahlZeilen > 0 Then
                GetRemark = db.Tabelle.Rows(0)(ResourceStrings.LookupString(53036)).ToString
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    Public Function GetAnnotation(ByVal ID As Integer) As String

        GetAnnotation = ""

        Try

            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

            db.HoleDaten(ResourceStrings.LookupString(319136) & ID.ToString, False, False)

            If db.AnzahlZeilen > 0 Then
                GetAnnotation = db.Tabelle.Rows(0)(ResourceStrings.LookupString(53036)).ToString
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Returns the matching column of the first row, or "" when no row matches or on error.
    ''' </summary>
    Public Function GetAltText(ByVal ID As Integer) As String

        GetAltText = ""

        Try

            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

            db.HoleDaten(ResourceStrings.LookupString(569685) & ID.ToString, False, False)

            If db.AnzahlZeilen > 0 Then
                GetAltText = db.Tabelle.Rows(0)(ResourceStrings.LookupString(369722)).ToString
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function


    ''' <summary>
    ''' Returns the value column, and fills the ByRef ID only when that value is not DBNull. The
    ''' ByRef is reset to "" first, so the caller sees "" whenever there is no row or no value, even
    ''' if the lookup fails.
    ''' </summary>
    Public Function GetValueAndDetail(ByVal KippSchwenkverbindungID As Integer,
                        ByRef KippSchwenkverbindungInspektionID As String) As String

        GetValueAndDetail = ""

        KippSchwenkverbindungInspektionID = ""

        Try

            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

            db.HoleDaten(ResourceStrings.LookupString(571046) & KippSchwenkverbindungID.ToString, False, False)

            If db.AnzahlZeilen > 0 Then

                GetValueAndDetail = db.Tabelle.Rows(0)(ResourceStrings.LookupString(77981)).ToString

                If Not db.Tabelle.Rows(0)(ResourceStrings.LookupString(77981)) Is DBNull.Value Then
                    KippSchwenkverbindungInspektionID = db.Tabelle.Rows(0)(ResourceStrings.LookupString(151831)).ToString
                End If

            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Returns the matching column of the first row, or "" when no row matches or on error.
    ''' </summary>
    Public Function GetLabelText(ByVal ID As Integer) As String

        GetLabelText = ""

        Try

            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

            db.HoleDaten(ResourceStrings.LookupString(571008) & ID.ToString, False, False)

            If db.AnzahlZeilen > 0 Then
                GetLabelText = db.Tabelle.Rows(0)(ResourceStrings.LookupString(62182)).ToString
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Returns the matching column of the first row, or "" when no row matches or on error.
    ''' </summary>
    Public Function GetShortName(ByVal ID As Integer) As String

        GetShortName = ""

        Try

            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

            db.HoleDaten(ResourceStrings.LookupString(571088) & ID.ToString, False, False)

            If db.AnzahlZeilen > 0 Then
                GetShortName = db.Tabelle.Rows(0)(ResourceStrings.LookupString(12633)).ToString
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Same pattern as GetValueAndDetail. The ByRef output is cleared on entry and set only when
    ''' the returned column is not DBNull.
    ''' </summary>
    Public Function GetCodeAndDetail(ByVal ID As Integer,
                        ByRef AnbauFahrerUnterstützungID As String) As String

        GetCodeAndDetail = ""

        AnbauFahrerUnterstützungID = ""

        Try

            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

            db.HoleDaten(ResourceStrings.LookupString(570916) & ID.ToString, False, False)

            If db.AnzahlZeilen > 0 Then

                GetCodeAndDetail = db.Tabelle.Rows(0)(ResourceStrings.LookupString(78865)).ToString

                If Not db.Tabelle.Rows(0)(ResourceStrings.LookupString(78865)) Is DBNull.Value Then
                    AnbauFahrerUnterstützungID = db.Tabelle.Rows(0)(ResourceStrings.LookupString(80634)).ToString
                End If

            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Appends a suffix when the count-like column differs from 1. With 1 the name is returned
    ''' alone; with 0 or 2 the suffix is added. A DBNull there makes CInt throw, and the name
    ''' without suffix is still returned after the error report.
    ''' </summary>
    Public Function GetNameWithSuffix(ByVal ID As Integer) As String

        GetNameWithSuffix = ""

        Try

            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

            db.HoleDaten(ResourceStrings.LookupString(15233) & ID.ToString, False, False)

            If db.AnzahlZeilen > 0 Then

                GetNameWithSuffix = db.Tabelle.Rows(0)(ResourceStrings.LookupString(14463)).ToString

                If CInt(db.Tabelle.Rows(0)(ResourceStrings.LookupString(54457))) <> 1 Then _
                    GetNameWithSuffix = GetNameWithSuffix & ResourceStrings.LookupString(47594)

            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Returns the matching column of the first row, or "" when no row matches or on error.
    ''' </summary>
    Public Function GetTitle(ByVal ID As Integer) As String

        GetTitle = ""

        Try

            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

            db.HoleDaten(ResourceStrings.LookupString(320722) & ID.ToString, False, False)

            If db.AnzahlZeilen > 0 Then
                GetTitle = db.Tabelle.Rows(0)(ResourceStrings.LookupString(114739)).ToString
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Returns the matching column of the first row, or "" when no row matches or on error.
    ''' </summary>
    Public Function GetCaption(ByVal ID As Integer) As String

        GetCaption = ""

        Try

            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

            db.HoleDaten(ResourceStrings.LookupString(570889) & ID.ToString, False, False)

            If db.AnzahlZeilen > 0 Then
                GetCaption = db.Tabelle.Rows(0)(ResourceStrings.LookupString(372826)).ToString
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Reads the same column name as GetDescription but through a different query prefix.
    ''' </summary>
    Public Function GetDetailText(ByVal ID As Integer) As String

        GetDetailText = ""

        Try

            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

            db.HoleDaten(ResourceStrings.LookupString(171054) & ID.ToString, False, False)

            If db.AnzahlZeilen > 0 Then
                GetDetailText = db.Tabelle.Rows(0)(ResourceStrings.LookupString(13887)).ToString
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Reads, for the given ID, the same column name that ImportDistinctEntries and
    ''' UpdateLinkedRows write into parent rows.
    ''' </summary>
    Public Function GetCategoryText(ByVal ID As Integer) As String

        GetCategoryText = ""

        Try

            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

            db.HoleDaten(ResourceStrings.LookupString(318731) & ID.ToString, False, False)

            If db.AnzahlZeilen > 0 Then
                GetCategoryText = db.Tabelle.Rows(0)(ResourceStrings.LookupString(323830)).ToString
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Returns the matching column of the first row, or "" when no row matches or on error.
    ''' </summary>
    Public Function GetUnitText(ByVal ID As Integer) As String

        GetUnitText = ""

        Try

            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

            db.HoleDaten(ResourceStrings.LookupString(84433) & ID.ToString, False, False)

            If db.AnzahlZeilen > 0 Then
                GetUnitText = db.Tabelle.Rows(0)(ResourceStrings.LookupString(58040)).ToString
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Returns the matching column of the first row, or "" when no row matches or on error.
    ''' </summary>
    Public Function GetMeasureText(ByVal ID As Integer) As String

        GetMeasureText = ""

        Try

            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

            db.HoleDaten(ResourceStrings.LookupString(35563) & ID.ToString, False, False)

            If db.AnzahlZeilen > 0 Then
                GetMeasureText = db.Tabelle.Rows(0)(ResourceStrings.LookupString(35555)).ToString
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Reads the same column as GetRemark, through a different query prefix.
    ''' </summary>
    Public Function GetRemarkAlt(ByVal ID As Integer) As String

        GetRemarkAlt = ""

        Try

            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

            db.HoleDaten(ResourceStrings.LookupString(570964) & ID.ToString, False, False)

            If db.AnzahlZeilen > 0 Then
                GetRemarkAlt = db.Tabelle.Rows(0)(ResourceStrings.LookupString(53036)).ToString
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Returns the matching column of the first row, or "" when no row matches or on error.
    ''' </summary>
    Public Function GetOwnerName(ByVal ID As Integer) As String

        GetOwnerName = ""

        Try

            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

            db.HoleDaten(ResourceStrings.LookupString(571296) & ID.ToString, False, False)

            If db.AnzahlZeilen > 0 Then
                GetOwnerName = db.Tabelle.Rows(0)(ResourceStrings.LookupString(1783)).ToString
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Returns -1 when no row matches, when the column is DBNull or on error. Otherwise it returns
    ''' the column converted with CInt.
    ''' </summary>
    Public Function GetParentId(ByVal ID As Integer) As Integer

        GetParentId = -1

        Try

            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

            db.HoleDaten(ResourceStrings.LookupString(171073) & ID.ToString, False, False)

            If db.AnzahlZeilen > 0 Then
                If Not db.Tabelle.Rows(0)(ResourceStrings.LookupString(1747)) Is DBNull.Value Then
                    GetParentId = CInt(db.Tabelle.Rows(0)(ResourceStrings.LookupString(1747)))
                End If
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Returns -1 when no row matches or on error. There is no DBNull check, so a null value ends
    ''' in the Catch and also yields -1.
    ''' </summary>
    Public Function GetNodeId(ByVal ID As Integer) As Integer

        GetNodeId = -1

        Try

            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

            db.HoleDaten(ResourceStrings.LookupString(571277) & ID.ToString, False, False)

            If db.AnzahlZeilen > 0 Then
                GetNodeId = CInt(db.Tabelle.Rows(0)(ResourceStrings.LookupString(1777)))
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

    ''' <summary>
    ''' Runs the same query as GetParentId and returns a different column as text.
    ''' </summary>
    Public Function GetLevelText(ByVal ID As Integer) As String

        GetLevelText = ""

        Try

            Dim db As New lorreVel.DBDaten(AppGlobals.FDB)

            db.HoleDaten(ResourceStrings.LookupString(171073) & ID.ToString, False, False)

            If db.AnzahlZeilen > 0 Then
                GetLevelText = db.Tabelle.Rows(0)(ResourceStrings.LookupString(1669)).ToString
            End If

        Catch ex As Exception
            lorreVel.clsJvErr.jvErr(ex, True, "", "", False, ResourceStrings.LookupString(29313))
        End Try

    End Function

End Module
