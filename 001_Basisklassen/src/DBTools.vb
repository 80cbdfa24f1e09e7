Public Class DBTools
#Region "Felder"

#End Region

#Region "Eigenschaften"
    ''' <summary>
    ''' Shared across all callers. It holds the name from the last call to SicherungsKopieErstellen,
    ''' and it is set before the copy is made, so it holds a name even when copying failed.
    ''' </summary>
    Private Shared _SicherungsKopieName As String
    ''' <summary> Gibt den Namen der letzten Sicherungskopie zurück. 
    ''' Kann benötigt werden um bspw. durch Fehler einen Rollback auf die kopie auszuführen.</summary>
    Public Shared ReadOnly Property SicherungsKopieName() As String
        Get
            SicherungsKopieName = _SicherungsKopieName
        End Get
    End Property
#End Region

#Region "Methoden"
    ''' <summary> Setzt alle Stringfelder in einer Access-Datenbank so, dass NULL als Leerstring
    '''  interpretiert wird. </summary>
    ''' <param name="AdoDatenbank"> Eine ADO-Datenbankverbindung. </param>
    Public Shared Function LeereStringsErlauben(ByVal AdoDatenbank As DBVerbindungAdo) As Boolean
        Dim Anzahl As Short
        Try
            ' Any other database type is reported and the function returns False without touching
            ' the schema.
            If AdoDatenbank.DBTyp = DatenbankTyp.ADO Then
                Dim ADOXCatalog As ADOX.Catalog = New ADOX.CatalogClass()
                ADOXCatalog.ActiveConnection = AdoDatenbank.Connection
                For Each ADOXTable As ADOX.Table In ADOXCatalog.Tables
                    For Each Spalte As ADOX.Column In ADOXTable.Columns
                        ' Covers all fixed and variable, ANSI and Unicode text types, including
                        ' memo fields (adLongVarChar, adLongVarWChar).
                        If Spalte.Type = ADOX.DataTypeEnum.adVarChar Or Spalte.Type = ADOX.DataTypeEnum.adLongVarChar Or Spalte.Type = ADOX.DataTypeEnum.adVarWChar _
                            Or Spalte.Type = ADOX.DataTypeEnum.adLongVarWChar Or Spalte.Type = ADOX.DataTypeEnum.adWChar Or Spalte.Type = ADOX.DataTypeEnum.adChar Then
                            ' Jet-specific column property. It only exists for Access/Jet
                            ' catalogs, which is why non-ADO connections are rejected above.
                            Spalte.Properties("JET OLEDB:Allow Zero Length").Value = True
                            Anzahl += 1
                        End If
                    Next
                Next
                LeereStringsErlauben = True
            Else
                Globales.FehlermeldungIntern("Die übergebene Datenbank ist keine Ado-Datenbank.", "DBTools", "LeereStringsErlauben")
                LeereStringsErlauben = False
            End If
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DBTools", "LeereStringsErlauben")
            LeereStringsErlauben = False
        End Try
    End Function
    ''' <summary> Fügt Eine ADO-DB die das "Erstellt"- und "Geändert"-Zeitstempel-Feld hinzu, falls noch
    '''  nicht vorhanden.</summary>
    ''' <param name="AdoDatenbank"> Eine ADO-Datenbankverbindung. </param>
    Public Shared Function ErstelltGeändertSpaltenHinzufügen(ByVal AdoDatenbank As DBVerbindungAdo) As Boolean
        Dim InsgesamtHinzugefügtE As Integer = 0 '=> Insgesamt hinzugefügt
        Dim InsgesamtFehlgeschlagenE As Integer = 0 '=> Hinzufügen fehlgeschlagen
        Dim InsgesamtHinzugefügtG As Integer = 0 '=> Insgesamt hinzugefügt
        Dim InsgesamtFehlgeschlagenG As Integer = 0 '=> Hinzufügen fehlgeschlagen
        Try
            If AdoDatenbank.DBTyp = DatenbankTyp.ADO Then
                Dim ADOXCatalog As ADOX.Catalog = New ADOX.CatalogClass()
                ADOXCatalog.ActiveConnection = AdoDatenbank.Connection
                For Each ADOXTable As ADOX.Table In ADOXCatalog.Tables
                    Dim TabellenName As String = ADOXTable.Name
                    ' Tables starting with "MSys" are Access system tables and are left unchanged.
                    If Not ADOXTable.Name.StartsWith("MSys") Then
                        Try
                            ' Renaming the column to its own name only serves as an existence
                            ' probe. Item throws when the column is missing, and the Catch branch
                            ' then adds it.
                            ADOXTable.Columns.Item("Erstellt").Name = "Erstellt"
                        Catch ex As Exception
                            'Spalte noch nicht vorhanden
                            Try
                                Dim SpalteE As ADOX.Column = New ADOX.Column
                                SpalteE.Name = "Erstellt"
                                SpalteE.Type = ADOX.DataTypeEnum.adDate
                                SpalteE.Attributes = ADOX.ColumnAttributesEnum.adColNullable
                                ' Both columns are nullable so that existing rows get no value and
                                ' the Append succeeds on tables that already hold data.
                                ADOXTable.Columns.Append(SpalteE, ADOX.DataTypeEnum.adVarWChar)
                                InsgesamtHinzugefügtE += 1
                            Catch
                                InsgesamtFehlgeschlagenE += 1
                            End Try
                        End Try
                        Try
                            ADOXTable.Columns.Item("Geändert").Name = "Geändert"
                        Catch ex As Exception
                            'Spalte noch nicht vorhanden
                            Try
                                Dim SpalteG As ADOX.Column = New ADOX.Column
                                SpalteG.Name = "Geändert"
                                SpalteG.Type = ADOX.DataTypeEnum.adDate
                                SpalteG.Attributes = ADOX.ColumnAttributesEnum.adColNullable
                                ADOXTable.Columns.Append(SpalteG, ADOX.DataTypeEnum.adVarWChar)
                                InsgesamtHinzugefügtG += 1
                            Catch
                                InsgesamtFehlgeschlagenG += 1
                            End Try
                        End Try
                    End If
                Next
                ' The summary is always shown in a message box, so this method needs an
                ' interactive session.
                MsgBox("Spalte Erstellt Hinzugefügt/Hinzufügen schiefgegangen: " & InsgesamtHinzugefügtE & " / " & InsgesamtFehlgeschlagenE & vbNewLine & _
                       "Spalte Geändert Hinzugefügt/Hinzufügen schiefgegangen: " & InsgesamtHinzugefügtG & " / " & InsgesamtFehlgeschlagenG)
                ErstelltGeändertSpaltenHinzufügen = True
            Else
                Globales.FehlermeldungIntern("Die übergebene Datenbank ist keine Ado-Datenbank.", "DBTools", "ErstelltGeändertSpaltenHinzufügen")
                ErstelltGeändertSpaltenHinzufügen = False
            End If
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DBTools", "ErstelltGeändertSpaltenHinzufügen")
            ErstelltGeändertSpaltenHinzufügen = False
        End Try
    End Function
    ''' <summary> Fügt Eine SQL-DB die das "Erstellt"- und "Geändert"-Zeitstempel-Feld hinzu, falls noch
    '''  nicht vorhanden.</summary>
    ''' <param name="SqlServerDatenbank"> Der Name einer SQL-DB </param>
    Public Shared Function ErstelltGeändertSpaltenHinzufügen(ByVal SqlServerDatenbank As String) As Boolean
        Dim InsgesamtHinzugefügtE As Integer = 0 '=> Insgesamt hinzugefügt
        Dim InsgesamtFehlgeschlagenE As Integer = 0 '=> Hinzufügen fehlgeschlagen
        Dim InsgesamtHinzugefügtG As Integer = 0 '=> Insgesamt hinzugefügt
        Dim InsgesamtFehlgeschlagenG As Integer = 0 '=> Hinzufügen fehlgeschlagen
        Try
            Dim SQLServer As SQLDMO.SQLServer = New SQLDMO.SQLServerClass
            Dim SQLDatenbank As SQLDMO.Database = New SQLDMO.DatabaseClass
            SQLServer.LoginSecure = True
            ' Login timeout in seconds. LoginSecure makes the connection use Windows
            ' authentication.
            SQLServer.LoginTimeout = 4
            SQLServer.Connect("server.example\SQLEXPRESS", "DOMAENE\benutzer") 'Versucht Verbinden
            ' The database is picked by exact name comparison on the server's database list.
            For Each db As SQLDMO.Database In SQLServer.Databases
                If db.Name = SqlServerDatenbank Then
                    SQLDatenbank = db
                    Exit For
                End If
            Next
            For Each Tabelle As SQLDMO.Table In SQLDatenbank.Tables
                'Keine automatischen Systemtabellen
                If Tabelle.Owner = "sys" Then
                    Continue For
                End If
                Dim TabellenName As String = Tabelle.Name
                'Neue Spalten erstellen
                Dim SpalteE As SQLDMO.Column = New SQLDMO.Column
                Dim SpalteG As SQLDMO.Column = New SQLDMO.Column
                SpalteE.Name = "Erstellt"
                ' Datetime with NULL allowed, so existing rows stay valid without a default value.
                SpalteE.Datatype = "Datetime"
                SpalteE.AllowNulls = True
                SpalteG.Name = "Geändert"
                SpalteG.Datatype = "Datetime"
                SpalteG.AllowNulls = True
                Try
                    Tabelle.Columns.Add(SpalteE)
                    ' Only reached when Add did not throw, so the counter holds only columns that
                    ' were really created.
                    InsgesamtHinzugefügtE += 1
                Catch exe As Exception
                    ' An error whose message ends with "ist bereits vorhanden." means the column
                    ' already exists. It counts neither as added nor as failed. The check relies
                    ' on the server returning German messages.
                    If Not exe.Message.EndsWith("ist bereits vorhanden.") Then
                        InsgesamtFehlgeschlagenE += 1
                    End If
                End Try
                Try
                    Tabelle.Columns.Add(SpalteG)
                    InsgesamtHinzugefügtG += 1
                Catch exg As Exception
                    If Not exg.Message.EndsWith("ist bereits vorhanden.") Then
                        InsgesamtFehlgeschlagenG += 1
                    End If
                End Try
            Next
            MsgBox("Spalte Erstellt Hinzugefügt/Hinzufügen schiefgegangen: " & InsgesamtHinzugefügtE & " / " & InsgesamtFehlgeschlagenE & vbNewLine & _
                   "Spalte Geändert Hinzugefügt/Hinzufügen schiefgegangen: " & InsgesamtHinzugefügtG & " / " & InsgesamtFehlgeschlagenG)
            ErstelltGeändertSpaltenHinzufügen = True
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DBTools", "ErstelltGeändertSpaltenHinzufügen")
            ErstelltGeändertSpaltenHinzufügen = False
        End Try
    End Function
    ''' <summary> Überprüft oder erstellt eine neue Relation in einer ADO-Datenbank.</summary>
    ''' <param name="Katalog"> Der ADOX-Katalog der Datenbank. </param>
    ''' <param name="TabellenName"> Der Name der Tabelle die den Fremdschlüssel enthalten soll. </param>
    ''' <param name="Fremdschlüssel"> Die Feldnamen des Fremdschlüssels. </param>
    ''' <param name="ReferenzierteTabelle"> Die Tabelle aus der der Primärschlüssel gezogen wird.</param>
    ''' <param name="PrimärschlüsselDerReferenziertenTabelle"> Der Primärschlüssel der referenzierten Tabelle. </param>
    Private Function RelationPrüfen(ByVal Katalog As ADOX.Catalog, ByVal TabellenName As String, _
                                    ByVal Fremdschlüssel() As String, ByVal ReferenzierteTabelle As String, ByVal PrimärschlüsselDerReferenziertenTabelle() As String, _
                                    Optional ByVal LöschRegel As ADOX.RuleEnum = ADOX.RuleEnum.adRICascade) As Boolean
        Try
            'Schauen ob zwischen den beiden Tabellen eine Beziehung
            For Each Schlüssel As ADOX.Key In Katalog.Tables(TabellenName).Keys
                ' A foreign key is matched by its referenced table alone. The key columns are not
                ' compared.
                If Schlüssel.Type = ADOX.KeyTypeEnum.adKeyForeign AndAlso Schlüssel.RelatedTable = ReferenzierteTabelle Then
                    'Die selbe Beziehung existiert bereits
                    If Schlüssel.DeleteRule = LöschRegel Then
                        ' An existing relation with the same delete rule counts as valid and is
                        ' not rebuilt.
                        Return True
                    Else
                        'Die Beziehung hat eine andere Löschregel => somit neue Beziehung erstellen
                        'erstmal löschen
                        Katalog.Tables.Item(TabellenName).Keys.Delete(Schlüssel.Name)
                    End If
                End If
            Next
            'Beziehung erstellen falls keine oder die gespeicherte von anderer Art ist
            Return RelationHinzufügen(Katalog, TabellenName, Fremdschlüssel, ReferenzierteTabelle, PrimärschlüsselDerReferenziertenTabelle, LöschRegel)
        Catch ex As Exception
            Globales.Fehlermeldung(ex, Me.ToString, "RelationPrüfen")
            Return False
        End Try
    End Function
    ''' <summary> Fügt eine Relation in einer ADO-Datenbank hinzu. </summary>
    Private Function RelationHinzufügen(ByVal Katalog As ADOX.Catalog, ByVal TabellenName As String, _
                                    ByVal Fremdschlüssel() As String, ByVal ReferenzierteTabelle As String, ByVal PrimärschlüsselDerReferenziertenTabelle() As String, _
                                    Optional ByVal LöschRegel As ADOX.RuleEnum = ADOX.RuleEnum.adRICascade) As Boolean
        Try
            Dim Schlüssel As New ADOX.Key
            ' The key name follows the pattern "<Tabelle>_<ReferenzierteTabelle>", so only one
            ' such relation per table pair can be created under this name.
            Schlüssel.Name = TabellenName & "_" & ReferenzierteTabelle
            Schlüssel.RelatedTable = ReferenzierteTabelle
            Schlüssel.Type = ADOX.KeyTypeEnum.adKeyForeign
            Schlüssel.DeleteRule = LöschRegel
            'Mehrere Spalten des Schlüssels
            Dim count As Integer = 0
            ' The loop length comes from the primary key array, so Fremdschlüssel needs at least
            ' as many entries. Type and size are read from the referenced table under the foreign
            ' key field names, so that table must have columns with those names.
            For count = 0 To PrimärschlüsselDerReferenziertenTabelle.Length - 1
                Schlüssel.Columns.Append(Fremdschlüssel(count), _
                                         Katalog.Tables(ReferenzierteTabelle).Columns.Item(Fremdschlüssel(count)).Type, _
                                         Katalog.Tables(ReferenzierteTabelle).Columns.Item(Fremdschlüssel(count)).DefinedSize)
                'Primärschlüsselnamen zuweisen
                Schlüssel.Columns.Item(Fremdschlüssel(count)).RelatedColumn = PrimärschlüsselDerReferenziertenTabelle(count)
            Next
            'Schlüssel zur Tabelle hinzufügen
            Katalog.Tables.Item(TabellenName).Keys.Append(Schlüssel, ADOX.KeyTypeEnum.adKeyPrimary)
            Return True
        Catch extemp As System.Runtime.InteropServices.COMException
            ' After a COMException the function returns the Boolean default, False.
            Globales.Fehlermeldung(extemp, "DBTools", "RelationHinzufügen", "FehlerCode", "0x" & Hex(extemp.ErrorCode))
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DBTools", "RelationHinzufügen", "FehlerCode", ex.Source)
            Return False
        End Try
    End Function
    ''' <summary> Die übergebenen Tabellen werden gelöscht und die Autoincrement-Werte zurückgesetzt. </summary>
    ''' <param name="TabellenListe"> Eine Liste von Tabellenmappings, die in umgekehrter Reihenfolge 
    '''  gelöscht werden. </param>
    Public Shared Function TabellenLöschen(ByRef TabellenListe As List(Of TabellenMapping)) As Boolean
        Try
            'Die Reihenfolge der Liste umkehren, um vom Ende anzufangen die Einträge in den Verknpf.-Tbls. zu löschen
            TabellenListe.Reverse()
            'Alle Tabellen durchgehen
            For Each Tabelle As TabellenMapping In TabellenListe
                'nicht alle Tabellen sollen geleert werden, so sind bspw. in der Tabelle Unternehmen die Daten, die
                'angezeigt werden sollen, vorzeitig angelegt
                If Tabelle.VorImportLöschen Then
                    Dim LeerenGeglückt As Boolean
                    'Oe???
                    If Tabelle.ZielTabelle.TabellenName = AsTabelle.Organisationseinheit Then
                        ' Organisational units are cleared through the hierarchical data class,
                        ' using "ÜbergeordneteOE" as the parent column.
                        Dim OrgaDaten As DatenbankDaten = New HierarchischeDatenbankDaten(Globales.Datenbank, Tabelle.ZielTabelleName, "ÜbergeordneteOE")
                        LeerenGeglückt = OrgaDaten.Leeren(True)
                        'Unternehmen???
                    ElseIf Tabelle.ZielTabelleName = AsTabelle.Unternehmen Then
                        'die Unternehmen nur löschen wenn Id größer als 0 - Id 0 ist das Unternehmen auf das, das alte bei
                        'Strukturimport zurückgeführt wird
                        LeerenGeglückt = Tabelle.ZielTabelle.DatensätzeLöschen("UnternehmensId <> 0")
                        'andere tabellen löschen
                    Else
                        'Wenn BulkCopy vorhanden ist, teilweise nicht die selbe Anzahl an Ids - deshalb BulkCopy ausschalten
                        If Tabelle.ZielTabelle.BulkCopy Then
                            ' The mapping's flag is turned off while clearing and is always set
                            ' back to True afterwards.
                            Tabelle.BulkCopy = False
                            LeerenGeglückt = Tabelle.ZielTabelle.Leeren(True)
                            Tabelle.BulkCopy = True
                        Else
                            LeerenGeglückt = Tabelle.ZielTabelle.Leeren(True)
                        End If
                    End If
                    If Not LeerenGeglückt Then
                        ' The list is passed ByRef, so the caller's order is restored before
                        ' returning on failure.
                        TabellenListe.Reverse()
                        Return False
                    End If
                    'Zählerwerte zurücksetzen darf fehlschlagen - tritt bei leeren Idfeldern auf z.B.
                    Try
                        ' COUNTER(1,1) resets the Jet autoincrement to seed 1 and step 1. Only the
                        ' first primary key column is reset, and errors here are ignored.
                        Globales.Datenbank.ExecuteStatement("ALTER TABLE " & Tabelle.ZielTabelleName & " ALTER COLUMN " & Tabelle.ZielTabelle.Primärschlüssel(0) & " COUNTER(1,1)", SQLStatementTyp.AlterTableResetIdSpalte, True, False)
                    Catch ex As Exception

                    End Try

                End If
            Next
            'Die Reihenfolge der Liste wiederherstellen
            TabellenListe.Reverse()
            ' If an exception is caught, the function falls through and returns False.
            Return True
        Catch ex As Exception
            'Die Reihenfolge der Liste wiederherstellen
            If TabellenListe IsNot Nothing Then TabellenListe.Reverse()
            Globales.Fehlermeldung(ex, "DBTools", "TabellenLöschen")
        End Try
    End Function
    ''' <summary> Erstellt eine Kopie der Datenbank. </summary>
    ''' <param name="Datenbank"> Pfad zur Datenbank, die gesichert werden soll. </param>
    ''' <remarks> Die Sicherungskopie wird im gleichen Verzeichnis wie die Datenbank angelegt.</remarks>
    Public Shared Function SicherungsKopieErstellen(ByVal Datenbank As String) As Boolean
        Try
            Dim punkt As Integer = Datenbank.LastIndexOf(".")
            ' The name keeps the folder and extension and puts the date and minute before the
            ' extension, e.g. "D:\Daten\Import.mdb" becomes
            ' "D:\Daten\Import_Kopie_yyyyMMdd_HHmm.mdb". A path without a dot gives punkt = -1, so
            ' Substring throws and the function returns False.
            _SicherungsKopieName = Datenbank.Substring(0, punkt) & "_Kopie_" & Format(Today, "yyyyMMdd") & "_" & Format(Now, "HHmm") & Datenbank.Substring(punkt)
            ' Without the overwrite flag CopyFile throws if the target exists. A second copy
            ' within the same minute therefore fails and returns False, while the existing copy
            ' stays as it is.
            My.Computer.FileSystem.CopyFile(Datenbank, _SicherungsKopieName)
            If My.Computer.FileSystem.FileExists(_SicherungsKopieName) Then
                SicherungsKopieErstellen = True
            End If
        Catch ex As Exception
            Globales.Fehlermeldung(ex, "DBTools", "SicherungsKopieErstellen", "SicherungsKopieName", _SicherungsKopieName, "Datenbank", Datenbank)
        End Try
    End Function
#End Region

End Class
